Partial Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.lstRoom = New System.Windows.Forms.ListBox()
        Me.lblCancel = New System.Windows.Forms.Label()
        Me.txtKyUpdSeq = New System.Windows.Forms.TextBox()
        Me.txtKyRenewSeq = New System.Windows.Forms.TextBox()
        Me.txtKySeq = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
        Me.btnBukkenkensaku = New System.Windows.Forms.Button()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.txtRoom_id = New System.Windows.Forms.TextBox()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.btnKys = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.dgvKeiyakuRireki = New REMS.CustomDataGridView()
        Me.colKAISU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_KIKAN_FROM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_KIKAN_TO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKY_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKeiyaku_kakutei_date = New REMS.NullableDateTimePicker2()
        Me.txtNotice_print_date = New REMS.NullableDateTimePicker2()
        Me.txtRenew_notice_yotei_date = New REMS.NullableDateTimePicker2()
        Me.txtKeiyaku_kikan_to = New REMS.NullableDateTimePicker2()
        Me.txtKeiyaku_kikan_from = New REMS.NullableDateTimePicker2()
        Me.txtKeiyaku_date = New REMS.NullableDateTimePicker2()
        Me.btnKeiyaku = New System.Windows.Forms.Button()
        Me.Label58 = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtBiko2 = New System.Windows.Forms.TextBox()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtBiko1 = New System.Windows.Forms.TextBox()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.Label50 = New System.Windows.Forms.Label()
        Me.cmbKeiyaku_status = New System.Windows.Forms.ComboBox()
        Me.Label54 = New System.Windows.Forms.Label()
        Me.cmbKys_hosho_seq_no2 = New System.Windows.Forms.ComboBox()
        Me.Label53 = New System.Windows.Forms.Label()
        Me.cmbKys_hosho_seq_no1 = New System.Windows.Forms.ComboBox()
        Me.Label51 = New System.Windows.Forms.Label()
        Me.Label49 = New System.Windows.Forms.Label()
        Me.txtCustomer_no = New System.Windows.Forms.TextBox()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtHosho_detail = New System.Windows.Forms.TextBox()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.lblHosho_gys_mei = New System.Windows.Forms.Label()
        Me.btnHosho = New System.Windows.Forms.Button()
        Me.txtHosho_gys_id = New System.Windows.Forms.TextBox()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.Label46 = New System.Windows.Forms.Label()
        Me.lblSeikyu_tanto_mei = New System.Windows.Forms.Label()
        Me.btnTantou2 = New System.Windows.Forms.Button()
        Me.txtSeikyu_tanto_id = New System.Windows.Forms.TextBox()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.lblKeiyaku_tanto_mei = New System.Windows.Forms.Label()
        Me.btnTantou = New System.Windows.Forms.Button()
        Me.txtKeiyaku_tanto_id = New System.Windows.Forms.TextBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.txtCancel_days = New System.Windows.Forms.TextBox()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.txtUsage = New System.Windows.Forms.TextBox()
        Me.cmbKeiyaku_class_cd = New System.Windows.Forms.ComboBox()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.cmbKeiyaku_renew_flg = New System.Windows.Forms.ComboBox()
        Me.Label37 = New System.Windows.Forms.Label()
        Me.Label36 = New System.Windows.Forms.Label()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label32 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.dgvKys = New REMS.CustomDataGridView()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label52 = New System.Windows.Forms.Label()
        Me.tabDetail = New System.Windows.Forms.TabPage()
        Me.txtFurikae_start_month = New REMS.NullableDateTimePicker2()
        Me.Label77 = New System.Windows.Forms.Label()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.cmbMonthly_nyukin_kbn = New System.Windows.Forms.ComboBox()
        Me.Label59 = New System.Windows.Forms.Label()
        Me.lblKozameigi2 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.lblKozabangou2 = New System.Windows.Forms.Label()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.lblKozashubetsu2 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.lblShien2 = New System.Windows.Forms.Label()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.lblKinyu2 = New System.Windows.Forms.Label()
        Me.Label68 = New System.Windows.Forms.Label()
        Me.cmbNyukin_kouza2 = New System.Windows.Forms.ComboBox()
        Me.Label69 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.lblKozameigi1 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.lblKozabangou1 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblKozashubetsu1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblShien1 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblKinyu1 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbNyukin_kouza1 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.grpRent_nyukin_kbn = New System.Windows.Forms.GroupBox()
        Me.optKobetsu = New System.Windows.Forms.RadioButton()
        Me.optKyoyu = New System.Windows.Forms.RadioButton()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.tabNyukin = New System.Windows.Forms.TabPage()
        Me.tabNyukin1 = New System.Windows.Forms.TabControl()
        Me.tabMaitsuki = New System.Windows.Forms.TabPage()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblMaitsuki_Tougetsu_Goukei = New System.Windows.Forms.Label()
        Me.Label81 = New System.Windows.Forms.Label()
        Me.lblMaitsuki_Yokutsuki_Goukei = New System.Windows.Forms.Label()
        Me.Label80 = New System.Windows.Forms.Label()
        Me.btnHiwari = New System.Windows.Forms.Button()
        Me.dgvTougetsu = New REMS.CustomDataGridView()
        Me.cmbTougetsu_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtTougetsu_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbTougetsu_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbTougetsu_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtTougetsu_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbTougetsu_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbTougetsu_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtTougetsu_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnTougetsu_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtTougetsu_Seikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtTougetsu_Freerent_tekiyokbn = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtTougetsu_Freerent_from = New REMS.CalendarColumn()
        Me.txtTougetsu_Freerent_to = New REMS.CalendarColumn()
        Me.txtTougetsu_Freerent_seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtTougetsu_Freerent_tekiyougaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtTougetsu_Freerent_biko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidTougetsu_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidTougetsu_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidTougetsu_Freerent_seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidTougetsu_Freerent_zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidTougetsu_Freerent_Zei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvYokutsuki = New REMS.CustomDataGridView()
        Me.cmbYokutsuki_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtYokutsuki_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbYokutsuki_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbYokutsuki_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtYokutsuki_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbYokutsuki_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbYokutsuki_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtYokutsuki_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnYokutsuki_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtYokutsuki_Seikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.dgvKeiyakusha = New REMS.CustomDataGridView()
        Me.cmbKeiyakusha_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyakusha_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKeiyakusha_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyakusha_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyakusha_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKeiyakusha_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyakusha_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyakusha_Tsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKeiyakusha_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnKeiyakusha_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtKeiyakusha_Seikyusakimei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKeiyakusha_Azukari = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmbKeiyakusha_Azukari = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyakusha_Biko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblKeiyaku_Gyosha_Goukei = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.dgvGyosha = New REMS.CustomDataGridView()
        Me.cmbGyosha_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtGyosha_Kingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbGyosha_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbGyosha_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtGyosha_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbGyosha_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtGyosha_Jikkou = New REMS.CalendarColumn()
        Me.txtGyosha_Shiharai = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnGyosha_Shiharai = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtGyosha_Shiharaisaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblKeiyaku_Keiyakusha_Goukei = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.tabJikai = New System.Windows.Forms.TabPage()
        Me.lblJikaiMaitsuki_Goukei = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.dgvJikaiMaitsuki = New REMS.CustomDataGridView()
        Me.cmbJikaiMaitsuki_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikaiMaitsuki_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbJikaiMaitsuki_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbJikaiMaitsuki_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikaiMaitsuki_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbJikaiMaitsuki_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbJikaiMaitsuki_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikaiMaitsuki_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnJikaiMaitsuki_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtJikaiMaitsuki_Seikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvJikai = New REMS.CustomDataGridView()
        Me.cmbJikai_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikai_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbJikai_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbJikai_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikai_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbJikai_Nyukinkubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbJikai_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtJikai_Tsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtJikai_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnJikai_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtJikai_Seikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblJikai_Goukei = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.tabShokai = New System.Windows.Forms.TabPage()
        Me.dgvShokaiAzukari = New REMS.CustomDataGridView()
        Me.txtNyukin_Shokai_Azukari_Midashi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_Nyukin1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_Nyukin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_Kingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Azukari_Zeikomigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvShokaiGoukei = New REMS.CustomDataGridView()
        Me.txtNyukin_Shokai_Midashi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Heya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Nyukin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Kingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukin_Shokai_Zeikomi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbNyukin_Shokai_Biko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabSokin = New System.Windows.Forms.TabPage()
        Me.tabSokin1 = New System.Windows.Forms.TabControl()
        Me.tabKihon = New System.Windows.Forms.TabPage()
        Me.Label90 = New System.Windows.Forms.Label()
        Me.LabelSokinhi = New System.Windows.Forms.Label()
        Me.LabelSokintsuki = New System.Windows.Forms.Label()
        Me.Label91 = New System.Windows.Forms.Label()
        Me.LabelNyukinhi = New System.Windows.Forms.Label()
        Me.LabelNyukintsuki = New System.Windows.Forms.Label()
        Me.Label92 = New System.Windows.Forms.Label()
        Me.dtpShuryoDate = New REMS.NullableDateTimePicker2()
        Me.Label85 = New System.Windows.Forms.Label()
        Me.dtpKaishiDate = New System.Windows.Forms.DateTimePicker()
        Me.lstGyomu = New System.Windows.Forms.ListBox()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.btnGyomu = New System.Windows.Forms.Button()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.chkMangaku = New System.Windows.Forms.CheckBox()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.chkKanri_Kaiyaku = New System.Windows.Forms.CheckBox()
        Me.chkKanri_Keiyaku = New System.Windows.Forms.CheckBox()
        Me.chkUchizei = New System.Windows.Forms.CheckBox()
        Me.chkKanri = New System.Windows.Forms.CheckBox()
        Me.grpSanshutsu = New System.Windows.Forms.GroupBox()
        Me.txtTeigaku = New System.Windows.Forms.TextBox()
        Me.chkZeikomi = New System.Windows.Forms.CheckBox()
        Me.optTeigaku = New System.Windows.Forms.RadioButton()
        Me.optTeiritsu = New System.Windows.Forms.RadioButton()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmbSokinhi = New System.Windows.Forms.ComboBox()
        Me.cmbSokintsuki = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.cmbNyukinhi = New System.Windows.Forms.ComboBox()
        Me.cmbNyukintsuki = New System.Windows.Forms.ComboBox()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.grpKanri = New System.Windows.Forms.GroupBox()
        Me.chkKaiyaku = New System.Windows.Forms.CheckBox()
        Me.chkKoushin = New System.Windows.Forms.CheckBox()
        Me.chkKeiyaku = New System.Windows.Forms.CheckBox()
        Me.optKanri5 = New System.Windows.Forms.RadioButton()
        Me.optKanri4 = New System.Windows.Forms.RadioButton()
        Me.optKanri3 = New System.Windows.Forms.RadioButton()
        Me.optKanri2 = New System.Windows.Forms.RadioButton()
        Me.optKanri1 = New System.Windows.Forms.RadioButton()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.tabSokinsaki = New System.Windows.Forms.TabPage()
        Me.Label89 = New System.Windows.Forms.Label()
        Me.Label88 = New System.Windows.Forms.Label()
        Me.Label87 = New System.Windows.Forms.Label()
        Me.lblKoteiKoza = New System.Windows.Forms.Label()
        Me.Label86 = New System.Windows.Forms.Label()
        Me.cmbKoteiSokin = New System.Windows.Forms.ComboBox()
        Me.chkProportional_kbn = New System.Windows.Forms.CheckBox()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.cmbFraction_recording = New System.Windows.Forms.ComboBox()
        Me.txtSokin2 = New System.Windows.Forms.TextBox()
        Me.lblKoza2 = New System.Windows.Forms.Label()
        Me.Label83 = New System.Windows.Forms.Label()
        Me.cmbSokin2 = New System.Windows.Forms.ComboBox()
        Me.txtSokin1 = New System.Windows.Forms.TextBox()
        Me.lblKoza1 = New System.Windows.Forms.Label()
        Me.Label84 = New System.Windows.Forms.Label()
        Me.cmbSokin1 = New System.Windows.Forms.ComboBox()
        Me.txtSokin = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.cmbKouza_count = New System.Windows.Forms.ComboBox()
        Me.chkShitei_koza_sokin_kbn = New System.Windows.Forms.CheckBox()
        Me.lblKoza = New System.Windows.Forms.Label()
        Me.btnYanushi = New System.Windows.Forms.Button()
        Me.lblYanushi = New System.Windows.Forms.Label()
        Me.txtSokinsaki = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbSokinsaki_kouza_seq = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.Label82 = New System.Windows.Forms.Label()
        Me.tabRule = New System.Windows.Forms.TabPage()
        Me.dgvKoshin_koujo = New REMS.CustomDataGridView()
        Me.cmbKoshin_Koujo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Koujo_Koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKoshin_Koujo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKoshin_Koujo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Koujo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKoshin = New REMS.CustomDataGridView()
        Me.cmbKoshin_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKoshin_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKoshin_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.dgvKeiyaku_koujo = New REMS.CustomDataGridView()
        Me.cmbKeiyaku_Koujo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Koujo_Koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKeiyaku_Koujo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyaku_Koujo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Koujo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKeiyaku = New REMS.CustomDataGridView()
        Me.cmbKeiyaku_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKeiyaku_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKeiyaku_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.dgvMaitsuki_koujo = New REMS.CustomDataGridView()
        Me.cmbMaitsuki_Koujo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Koujo_Koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbMaitsuki_Koujo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbMaitsuki_Koujo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Koujo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvMaitsuki = New REMS.CustomDataGridView()
        Me.cmbMaitsuki_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtMaitsuki_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkMaitsuki_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.lblKys_mei = New System.Windows.Forms.Label()
        Me.lblBukken_mei = New System.Windows.Forms.Label()
        Me.txtKys_id = New System.Windows.Forms.TextBox()
        Me.txtRoom_no = New System.Windows.Forms.TextBox()
        Me.txtBukken_no = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.btnKys_New = New System.Windows.Forms.Button()
        Me.txtBase_kys_id = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnBase_kys = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.btnBase_kys_New = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.txtBase_kys_mei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtBase_kys_kana = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtBase_kubun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkBase_tenant_flg = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.txtBase_renraku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Panel1.SuspendLayout()
        Me.tabMain.SuspendLayout()
        Me.tabBase.SuspendLayout()
        CType(Me.dgvKeiyakuRireki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKys, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDetail.SuspendLayout()
        Me.grpRent_nyukin_kbn.SuspendLayout()
        Me.tabNyukin.SuspendLayout()
        Me.tabNyukin1.SuspendLayout()
        Me.tabMaitsuki.SuspendLayout()
        CType(Me.dgvTougetsu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvYokutsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKeiyaku.SuspendLayout()
        CType(Me.dgvKeiyakusha, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvGyosha, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabJikai.SuspendLayout()
        CType(Me.dgvJikaiMaitsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvJikai, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabShokai.SuspendLayout()
        CType(Me.dgvShokaiAzukari, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvShokaiGoukei, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSokin.SuspendLayout()
        Me.tabSokin1.SuspendLayout()
        Me.tabKihon.SuspendLayout()
        Me.grpSanshutsu.SuspendLayout()
        Me.grpKanri.SuspendLayout()
        Me.tabSokinsaki.SuspendLayout()
        Me.tabRule.SuspendLayout()
        CType(Me.dgvKoshin_koujo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKoshin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKeiyaku_koujo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMaitsuki_koujo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMaitsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.lstRoom)
        Me.Panel1.Controls.Add(Me.lblCancel)
        Me.Panel1.Controls.Add(Me.txtKyUpdSeq)
        Me.Panel1.Controls.Add(Me.txtKyRenewSeq)
        Me.Panel1.Controls.Add(Me.txtKySeq)
        Me.Panel1.Controls.Add(Me.btnExc)
        Me.Panel1.Controls.Add(Me.txtUpdateTime)
        Me.Panel1.Controls.Add(Me.btnEnd)
        Me.Panel1.Controls.Add(Me.txtKeiyaku_id)
        Me.Panel1.Controls.Add(Me.btnBukkenkensaku)
        Me.Panel1.Controls.Add(Me.btnLst)
        Me.Panel1.Controls.Add(Me.txtRoom_id)
        Me.Panel1.Controls.Add(Me.txtBukken_id)
        Me.Panel1.Controls.Add(Me.btnKys)
        Me.Panel1.Controls.Add(Me.tabMain)
        Me.Panel1.Controls.Add(Me.lblKys_mei)
        Me.Panel1.Controls.Add(Me.lblBukken_mei)
        Me.Panel1.Controls.Add(Me.txtKys_id)
        Me.Panel1.Controls.Add(Me.txtRoom_no)
        Me.Panel1.Controls.Add(Me.txtBukken_no)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label0)
        Me.Panel1.Controls.Add(Me.btnKys_New)
        Me.Panel1.Location = New System.Drawing.Point(2, 5)
        Me.Panel1.Margin = New System.Windows.Forms.Padding(2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(1194, 641)
        Me.Panel1.TabIndex = 0
        Me.Panel1.TabStop = True
        '
        'lstRoom
        '
        Me.lstRoom.Enabled = False
        Me.lstRoom.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lstRoom.FormattingEnabled = True
        Me.lstRoom.ItemHeight = 18
        Me.lstRoom.Location = New System.Drawing.Point(221, 55)
        Me.lstRoom.Margin = New System.Windows.Forms.Padding(0)
        Me.lstRoom.Name = "lstRoom"
        Me.lstRoom.Size = New System.Drawing.Size(150, 4)
        Me.lstRoom.TabIndex = 4
        Me.lstRoom.Visible = False
        '
        'lblCancel
        '
        Me.lblCancel.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblCancel.ForeColor = System.Drawing.Color.Tomato
        Me.lblCancel.Location = New System.Drawing.Point(953, 45)
        Me.lblCancel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblCancel.Name = "lblCancel"
        Me.lblCancel.Size = New System.Drawing.Size(229, 61)
        Me.lblCancel.TabIndex = 120
        Me.lblCancel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKyUpdSeq
        '
        Me.txtKyUpdSeq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKyUpdSeq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKyUpdSeq.Location = New System.Drawing.Point(684, 3)
        Me.txtKyUpdSeq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKyUpdSeq.MaxLength = 9
        Me.txtKyUpdSeq.Name = "txtKyUpdSeq"
        Me.txtKyUpdSeq.Size = New System.Drawing.Size(121, 25)
        Me.txtKyUpdSeq.TabIndex = 118
        Me.txtKyUpdSeq.Visible = False
        '
        'txtKyRenewSeq
        '
        Me.txtKyRenewSeq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKyRenewSeq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKyRenewSeq.Location = New System.Drawing.Point(563, 3)
        Me.txtKyRenewSeq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKyRenewSeq.MaxLength = 9
        Me.txtKyRenewSeq.Name = "txtKyRenewSeq"
        Me.txtKyRenewSeq.Size = New System.Drawing.Size(121, 25)
        Me.txtKyRenewSeq.TabIndex = 117
        Me.txtKyRenewSeq.Visible = False
        '
        'txtKySeq
        '
        Me.txtKySeq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKySeq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKySeq.Location = New System.Drawing.Point(375, 3)
        Me.txtKySeq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKySeq.MaxLength = 9
        Me.txtKySeq.Name = "txtKySeq"
        Me.txtKySeq.Size = New System.Drawing.Size(121, 25)
        Me.txtKySeq.TabIndex = 116
        Me.txtKySeq.Visible = False
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(953, 7)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 9
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUpdateTime.Location = New System.Drawing.Point(241, 3)
        Me.txtUpdateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.Size = New System.Drawing.Size(121, 25)
        Me.txtUpdateTime.TabIndex = 40
        Me.txtUpdateTime.Visible = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1077, 7)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 10
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtKeiyaku_id
        '
        Me.txtKeiyaku_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeiyaku_id.Location = New System.Drawing.Point(93, 3)
        Me.txtKeiyaku_id.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKeiyaku_id.MaxLength = 9
        Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
        Me.txtKeiyaku_id.Size = New System.Drawing.Size(121, 25)
        Me.txtKeiyaku_id.TabIndex = 39
        Me.txtKeiyaku_id.Visible = False
        '
        'btnBukkenkensaku
        '
        Me.btnBukkenkensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenkensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenkensaku.Location = New System.Drawing.Point(195, 29)
        Me.btnBukkenkensaku.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnBukkenkensaku.Name = "btnBukkenkensaku"
        Me.btnBukkenkensaku.Size = New System.Drawing.Size(25, 25)
        Me.btnBukkenkensaku.TabIndex = 1
        Me.btnBukkenkensaku.Text = "🔍"
        Me.btnBukkenkensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenkensaku.UseVisualStyleBackColor = True
        '
        'btnLst
        '
        Me.btnLst.Enabled = False
        Me.btnLst.Location = New System.Drawing.Point(221, 55)
        Me.btnLst.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(25, 25)
        Me.btnLst.TabIndex = 3
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'txtRoom_id
        '
        Me.txtRoom_id.Location = New System.Drawing.Point(543, 55)
        Me.txtRoom_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRoom_id.Name = "txtRoom_id"
        Me.txtRoom_id.Size = New System.Drawing.Size(102, 27)
        Me.txtRoom_id.TabIndex = 38
        Me.txtRoom_id.Visible = False
        '
        'txtBukken_id
        '
        Me.txtBukken_id.Location = New System.Drawing.Point(543, 29)
        Me.txtBukken_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.Size = New System.Drawing.Size(102, 27)
        Me.txtBukken_id.TabIndex = 37
        Me.txtBukken_id.Visible = False
        '
        'btnKys
        '
        Me.btnKys.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKys.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKys.Location = New System.Drawing.Point(195, 81)
        Me.btnKys.Margin = New System.Windows.Forms.Padding(0)
        Me.btnKys.Name = "btnKys"
        Me.btnKys.Size = New System.Drawing.Size(25, 25)
        Me.btnKys.TabIndex = 6
        Me.btnKys.Text = "🔍"
        Me.btnKys.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKys.UseVisualStyleBackColor = True
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabDetail)
        Me.tabMain.Controls.Add(Me.tabNyukin)
        Me.tabMain.Controls.Add(Me.tabSokin)
        Me.tabMain.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tabMain.Location = New System.Drawing.Point(24, 112)
        Me.tabMain.Margin = New System.Windows.Forms.Padding(2)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1162, 527)
        Me.tabMain.TabIndex = 8
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.dgvKeiyakuRireki)
        Me.tabBase.Controls.Add(Me.txtKeiyaku_kakutei_date)
        Me.tabBase.Controls.Add(Me.txtNotice_print_date)
        Me.tabBase.Controls.Add(Me.txtRenew_notice_yotei_date)
        Me.tabBase.Controls.Add(Me.txtKeiyaku_kikan_to)
        Me.tabBase.Controls.Add(Me.txtKeiyaku_kikan_from)
        Me.tabBase.Controls.Add(Me.txtKeiyaku_date)
        Me.tabBase.Controls.Add(Me.btnKeiyaku)
        Me.tabBase.Controls.Add(Me.Label58)
        Me.tabBase.Controls.Add(Me.Label57)
        Me.tabBase.Controls.Add(Me.txtBiko2)
        Me.tabBase.Controls.Add(Me.Label56)
        Me.tabBase.Controls.Add(Me.txtBiko1)
        Me.tabBase.Controls.Add(Me.Label55)
        Me.tabBase.Controls.Add(Me.Label50)
        Me.tabBase.Controls.Add(Me.cmbKeiyaku_status)
        Me.tabBase.Controls.Add(Me.Label54)
        Me.tabBase.Controls.Add(Me.cmbKys_hosho_seq_no2)
        Me.tabBase.Controls.Add(Me.Label53)
        Me.tabBase.Controls.Add(Me.cmbKys_hosho_seq_no1)
        Me.tabBase.Controls.Add(Me.Label51)
        Me.tabBase.Controls.Add(Me.Label49)
        Me.tabBase.Controls.Add(Me.txtCustomer_no)
        Me.tabBase.Controls.Add(Me.Label47)
        Me.tabBase.Controls.Add(Me.txtHosho_detail)
        Me.tabBase.Controls.Add(Me.Label44)
        Me.tabBase.Controls.Add(Me.lblHosho_gys_mei)
        Me.tabBase.Controls.Add(Me.btnHosho)
        Me.tabBase.Controls.Add(Me.txtHosho_gys_id)
        Me.tabBase.Controls.Add(Me.Label48)
        Me.tabBase.Controls.Add(Me.Label46)
        Me.tabBase.Controls.Add(Me.lblSeikyu_tanto_mei)
        Me.tabBase.Controls.Add(Me.btnTantou2)
        Me.tabBase.Controls.Add(Me.txtSeikyu_tanto_id)
        Me.tabBase.Controls.Add(Me.Label45)
        Me.tabBase.Controls.Add(Me.lblKeiyaku_tanto_mei)
        Me.tabBase.Controls.Add(Me.btnTantou)
        Me.tabBase.Controls.Add(Me.txtKeiyaku_tanto_id)
        Me.tabBase.Controls.Add(Me.Label43)
        Me.tabBase.Controls.Add(Me.Label42)
        Me.tabBase.Controls.Add(Me.txtCancel_days)
        Me.tabBase.Controls.Add(Me.Label41)
        Me.tabBase.Controls.Add(Me.Label40)
        Me.tabBase.Controls.Add(Me.txtUsage)
        Me.tabBase.Controls.Add(Me.cmbKeiyaku_class_cd)
        Me.tabBase.Controls.Add(Me.Label39)
        Me.tabBase.Controls.Add(Me.Label38)
        Me.tabBase.Controls.Add(Me.cmbKeiyaku_renew_flg)
        Me.tabBase.Controls.Add(Me.Label37)
        Me.tabBase.Controls.Add(Me.Label36)
        Me.tabBase.Controls.Add(Me.Label35)
        Me.tabBase.Controls.Add(Me.Label34)
        Me.tabBase.Controls.Add(Me.Label33)
        Me.tabBase.Controls.Add(Me.Label32)
        Me.tabBase.Controls.Add(Me.Label31)
        Me.tabBase.Controls.Add(Me.dgvKys)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Controls.Add(Me.Label52)
        Me.tabBase.Location = New System.Drawing.Point(4, 27)
        Me.tabBase.Margin = New System.Windows.Forms.Padding(2)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(2)
        Me.tabBase.Size = New System.Drawing.Size(1154, 496)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'dgvKeiyakuRireki
        '
        Me.dgvKeiyakuRireki.AllowUserToAddRows = False
        Me.dgvKeiyakuRireki.AllowUserToDeleteRows = False
        Me.dgvKeiyakuRireki.AllowUserToResizeColumns = False
        Me.dgvKeiyakuRireki.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakuRireki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKeiyakuRireki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeiyakuRireki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKAISU, Me.colKEIYAKU_KIKAN_FROM, Me.colKEIYAKU_KIKAN_TO, Me.colKY_SEQ})
        Me.dgvKeiyakuRireki.EnableHeadersVisualStyles = False
        Me.dgvKeiyakuRireki.Location = New System.Drawing.Point(716, 384)
        Me.dgvKeiyakuRireki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyakuRireki.Name = "dgvKeiyakuRireki"
        Me.dgvKeiyakuRireki.RowHeadersVisible = False
        Me.dgvKeiyakuRireki.RowHeadersWidth = 30
        Me.dgvKeiyakuRireki.RowTemplate.Height = 29
        Me.dgvKeiyakuRireki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKeiyakuRireki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakuRireki.Size = New System.Drawing.Size(400, 86)
        Me.dgvKeiyakuRireki.TabIndex = 116
        Me.dgvKeiyakuRireki.TabStop = False
        '
        'colKAISU
        '
        Me.colKAISU.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.colKAISU.HeaderText = "回数"
        Me.colKAISU.MinimumWidth = 6
        Me.colKAISU.Name = "colKAISU"
        Me.colKAISU.ReadOnly = True
        Me.colKAISU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKAISU.Width = 125
        '
        'colKEIYAKU_KIKAN_FROM
        '
        Me.colKEIYAKU_KIKAN_FROM.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKEIYAKU_KIKAN_FROM.DefaultCellStyle = DataGridViewCellStyle2
        Me.colKEIYAKU_KIKAN_FROM.HeaderText = "契約期間From"
        Me.colKEIYAKU_KIKAN_FROM.MaxInputLength = 10
        Me.colKEIYAKU_KIKAN_FROM.MinimumWidth = 6
        Me.colKEIYAKU_KIKAN_FROM.Name = "colKEIYAKU_KIKAN_FROM"
        Me.colKEIYAKU_KIKAN_FROM.ReadOnly = True
        Me.colKEIYAKU_KIKAN_FROM.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKEIYAKU_KIKAN_FROM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKEIYAKU_KIKAN_FROM.Width = 125
        '
        'colKEIYAKU_KIKAN_TO
        '
        Me.colKEIYAKU_KIKAN_TO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKEIYAKU_KIKAN_TO.DefaultCellStyle = DataGridViewCellStyle3
        Me.colKEIYAKU_KIKAN_TO.HeaderText = "契約期間To"
        Me.colKEIYAKU_KIKAN_TO.MaxInputLength = 10
        Me.colKEIYAKU_KIKAN_TO.MinimumWidth = 6
        Me.colKEIYAKU_KIKAN_TO.Name = "colKEIYAKU_KIKAN_TO"
        Me.colKEIYAKU_KIKAN_TO.ReadOnly = True
        Me.colKEIYAKU_KIKAN_TO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKEIYAKU_KIKAN_TO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKEIYAKU_KIKAN_TO.Width = 125
        '
        'colKY_SEQ
        '
        Me.colKY_SEQ.HeaderText = "契約連番"
        Me.colKY_SEQ.MinimumWidth = 8
        Me.colKY_SEQ.Name = "colKY_SEQ"
        Me.colKY_SEQ.Visible = False
        Me.colKY_SEQ.Width = 150
        '
        'txtKeiyaku_kakutei_date
        '
        Me.txtKeiyaku_kakutei_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKeiyaku_kakutei_date.Location = New System.Drawing.Point(975, 139)
        Me.txtKeiyaku_kakutei_date.Name = "txtKeiyaku_kakutei_date"
        InitializeComponentPart2()
        InitializeComponentPart3()
        InitializeComponentPart4()
        InitializeComponentPart5()
        InitializeComponentPart6()
        InitializeComponentPart7()
    End Sub

End Class
