Partial Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim colHeaderNyukin As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderSeikyu As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderHenkin As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderSeikyuGaku As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderSeikyuZei As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderSeikyuZeikomi As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderHenkinGaku As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderHenkinZei As REMS.HeaderCell = New REMS.HeaderCell()
        Dim colHeaderHenkinZeikomi As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle36 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle37 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle38 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle39 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle40 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle41 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle42 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle43 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle44 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle45 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle46 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle47 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle48 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle49 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle50 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle51 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle52 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBukken_no = New System.Windows.Forms.TextBox()
        Me.txtRoom_no = New System.Windows.Forms.TextBox()
        Me.txtKys_id = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBukken_mei = New System.Windows.Forms.Label()
        Me.lblKys_mei = New System.Windows.Forms.Label()
        Me.tabInfo = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.LabelSEISAN_STATUS_Memo = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbSeisan_status = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSeisangak_fix_date = New REMS.NullableDateTimePicker2()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtCancel_reason = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtCancel_date = New REMS.NullableDateTimePicker2()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblTantou = New System.Windows.Forms.Label()
        Me.btnTantou = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtCancel_rcpt_date = New REMS.NullableDateTimePicker2()
        Me.txtCancel_rcpt_tanto_id = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tabSeisan = New System.Windows.Forms.TabPage()
        Me.tabSeisan_detail = New System.Windows.Forms.TabControl()
        Me.tabSeisankeiyakusha = New System.Windows.Forms.TabPage()
        Me.tabKeiyakutsuki = New System.Windows.Forms.TabControl()
        Me.tabNyukin = New System.Windows.Forms.TabPage()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.dgvKaiyakuhi = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Kaiyakuhi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyugaku_Kaiyakuhi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Kaiyakuhi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Kaiyakuhi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Kaiyakuhi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkubun_Kaiyakuhi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeilyusaki_Kaiyakuhi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_Kaiyakuhi = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colSeikyusakimei_Kaiyakuhi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.dgvAzukari = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkingaku_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeiritsu_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeigaku_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkinsaki_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_Azukari = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colHenkinsakimei_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidNyukin_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidZeikubun_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidNyukinkubun_Azukari = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.btnHiwari = New System.Windows.Forms.Button()
        Me.dgvKaiyakutsuki = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Kaiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyugaku_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Kaiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Kaiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkubun_Kaiyaku = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKeiyakusha_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_Kaiyaku = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colKeiyakushamei_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidSeikyugaku_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.hidZeigaku_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMinyukin = New System.Windows.Forms.TabPage()
        Me.dgvKazyo = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Kazyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinhi_Kazyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukingaku_Kazyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusaki_Kazyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakimei_Kazyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.dgvMishu = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGaitoutsuki_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusaki_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakimei_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkubun_Mishu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.tabSeisanyanushi = New System.Windows.Forms.TabPage()
        Me.dgvAzukarihosho = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Azukarihosho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyugaku_Azukarihosho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkingaku_Azukarihosho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYanushiazukari_Azukarihosho = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.tabKaiyaku = New System.Windows.Forms.TabPage()
        Me.txtSeikyuhi_Keiyaku = New REMS.NullableDateTimePicker2()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.btnExec = New System.Windows.Forms.Button()
        Me.txtSeikyuhi = New REMS.NullableDateTimePicker2()
        Me.txtKozyohi = New REMS.NullableDateTimePicker2()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.gbSeisan = New System.Windows.Forms.GroupBox()
        Me.rbSeikyu = New System.Windows.Forms.RadioButton()
        Me.rbKozyo = New System.Windows.Forms.RadioButton()
        Me.dgvSeikyu = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Seikyu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyugaku_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Seikyu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Seikyu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkubun_Seikyu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyusaki_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_Seikyu = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colSeikyusakimei_Seikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.dgvYanushi = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Yanushi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyugaku_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Yanushi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Yanushi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkubun_Yanushi = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSeikyusaki_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_Yanushi = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colSeikyusakimei_Yanushi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabSeisangoukei = New System.Windows.Forms.TabPage()
        Me.pnlHenkin = New System.Windows.Forms.Panel()
        Me.lblHenkin_Gaku = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dgvIchiran = New REMS.CustomHeaderDataGridView()
        Me.colNyukin_Class_ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukin_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyugaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuzeigaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuzeikomigaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkingaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkinzeigaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkinzngaku_Ichiran = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabSokin = New System.Windows.Forms.TabPage()
        Me.dgvKaiyakuhi_koujo = New System.Windows.Forms.DataGridView()
        Me.colKozyo_Kaiyakuhi_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKozyogaku_Kaiyakuhi_koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Kaiyakuhi_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Kaiyakuhi_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Kaiyakuhi_koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKaiyakuhi_sokin = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Kaiyakuhi_sokin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSokin_Kaiyakuhi_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTesuryo_Kaiyakuhi_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTaino_Kaiyakuhi_sokin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.dgvKaiyakutsuki_koujo = New System.Windows.Forms.DataGridView()
        Me.colKozyo_Kaiyakutsuki_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKozyogaku_Kaiyakutsuki_koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun_Kaiyakutsuki_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeiritsu_Kaiyakutsuki_koujo = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colZeigaku_Kaiyakutsuki_koujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKaiyakutsuki_sokin = New System.Windows.Forms.DataGridView()
        Me.colNyukin_Kaiyakutsuki_sokin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSokin_Kaiyakutsuki_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTesuryo_Kaiyakutsuki_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTaino_Kaiyakutsuki_sokin = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
        Me.txtRoom_id = New System.Windows.Forms.TextBox()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.txtGyomu_kikan_from = New REMS.NullableDateTimePicker2()
        Me.txtOwn_id = New System.Windows.Forms.TextBox()
        Me.txtKy_seq = New System.Windows.Forms.TextBox()
        Me.tabInfo.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.tabSeisan.SuspendLayout()
        Me.tabSeisan_detail.SuspendLayout()
        Me.tabSeisankeiyakusha.SuspendLayout()
        Me.tabKeiyakutsuki.SuspendLayout()
        Me.tabNyukin.SuspendLayout()
        CType(Me.dgvKaiyakuhi, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvAzukari, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKaiyakutsuki, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabMinyukin.SuspendLayout()
        CType(Me.dgvKazyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMishu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSeisanyanushi.SuspendLayout()
        CType(Me.dgvAzukarihosho, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKaiyaku.SuspendLayout()
        Me.gbSeisan.SuspendLayout()
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvYanushi, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSeisangoukei.SuspendLayout()
        Me.pnlHenkin.SuspendLayout()
        CType(Me.dgvIchiran, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabSokin.SuspendLayout()
        CType(Me.dgvKaiyakuhi_koujo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKaiyakuhi_sokin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKaiyakutsuki_koujo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKaiyakutsuki_sokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(958, 12)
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
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1079, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(27, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 25)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "物件番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukken_no
        '
        Me.txtBukken_no.Enabled = False
        Me.txtBukken_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBukken_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukken_no.Location = New System.Drawing.Point(96, 31)
        Me.txtBukken_no.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtBukken_no.MaxLength = 9
        Me.txtBukken_no.Name = "txtBukken_no"
        Me.txtBukken_no.Size = New System.Drawing.Size(100, 25)
        Me.txtBukken_no.TabIndex = 1
        Me.txtBukken_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRoom_no
        '
        Me.txtRoom_no.Enabled = False
        Me.txtRoom_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRoom_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRoom_no.Location = New System.Drawing.Point(96, 59)
        Me.txtRoom_no.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtRoom_no.MaxLength = 16
        Me.txtRoom_no.Name = "txtRoom_no"
        Me.txtRoom_no.Size = New System.Drawing.Size(133, 25)
        Me.txtRoom_no.TabIndex = 2
        Me.txtRoom_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKys_id
        '
        Me.txtKys_id.Enabled = False
        Me.txtKys_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKys_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKys_id.Location = New System.Drawing.Point(96, 87)
        Me.txtKys_id.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.txtKys_id.MaxLength = 9
        Me.txtKys_id.Name = "txtKys_id"
        Me.txtKys_id.Size = New System.Drawing.Size(100, 25)
        Me.txtKys_id.TabIndex = 3
        Me.txtKys_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(27, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 25)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "部屋番号"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(27, 87)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 25)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "契約者"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_mei
        '
        Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukken_mei.Location = New System.Drawing.Point(202, 31)
        Me.lblBukken_mei.Name = "lblBukken_mei"
        Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei.Size = New System.Drawing.Size(320, 25)
        Me.lblBukken_mei.TabIndex = 16
        Me.lblBukken_mei.Text = "物件名"
        Me.lblBukken_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKys_mei
        '
        Me.lblKys_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKys_mei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKys_mei.Location = New System.Drawing.Point(202, 87)
        Me.lblKys_mei.Name = "lblKys_mei"
        Me.lblKys_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKys_mei.Size = New System.Drawing.Size(440, 25)
        Me.lblKys_mei.TabIndex = 17
        Me.lblKys_mei.Text = "契約者名"
        Me.lblKys_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabInfo
        '
        Me.tabInfo.Controls.Add(Me.tabBase)
        Me.tabInfo.Controls.Add(Me.tabSeisan)
        Me.tabInfo.Controls.Add(Me.tabSokin)
        Me.tabInfo.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.tabInfo.Location = New System.Drawing.Point(27, 117)
        Me.tabInfo.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.tabInfo.Name = "tabInfo"
        Me.tabInfo.SelectedIndex = 0
        Me.tabInfo.Size = New System.Drawing.Size(1170, 557)
        Me.tabInfo.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.LabelSEISAN_STATUS_Memo)
        Me.tabBase.Controls.Add(Me.Label13)
        Me.tabBase.Controls.Add(Me.cmbSeisan_status)
        Me.tabBase.Controls.Add(Me.Label12)
        Me.tabBase.Controls.Add(Me.txtSeisangak_fix_date)
        Me.tabBase.Controls.Add(Me.Label11)
        Me.tabBase.Controls.Add(Me.txtCancel_reason)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Controls.Add(Me.txtCancel_date)
        Me.tabBase.Controls.Add(Me.Label9)
        Me.tabBase.Controls.Add(Me.lblTantou)
        Me.tabBase.Controls.Add(Me.btnTantou)
        Me.tabBase.Controls.Add(Me.Label7)
        Me.tabBase.Controls.Add(Me.txtCancel_rcpt_date)
        Me.tabBase.Controls.Add(Me.txtCancel_rcpt_tanto_id)
        Me.tabBase.Controls.Add(Me.Label6)
        Me.tabBase.Controls.Add(Me.Label21)
        Me.tabBase.Location = New System.Drawing.Point(4, 27)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1162, 526)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'LabelSEISAN_STATUS_Memo
        '
        Me.LabelSEISAN_STATUS_Memo.AutoSize = True
        Me.LabelSEISAN_STATUS_Memo.Location = New System.Drawing.Point(326, 220)
        Me.LabelSEISAN_STATUS_Memo.Name = "LabelSEISAN_STATUS_Memo"
        Me.LabelSEISAN_STATUS_Memo.Size = New System.Drawing.Size(420, 54)
        Me.LabelSEISAN_STATUS_Memo.TabIndex = 111
        Me.LabelSEISAN_STATUS_Memo.Text = "精算状態　について" & Global.Microsoft.VisualBasic.ChrW(9) & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    精算額が確定し、精算を実行できる状態で「確定」とします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "    「確定」に" &
    "すると、解約日や精算詳細の内容などが変更不可となります。"
        '
        'Label13
        '
        Me.Label13.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label13.Location = New System.Drawing.Point(30, 216)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(114, 26)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "精算状態"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSeisan_status
        '
        Me.cmbSeisan_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeisan_status.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbSeisan_status.FormattingEnabled = True
        Me.cmbSeisan_status.Location = New System.Drawing.Point(150, 216)
        Me.cmbSeisan_status.Name = "cmbSeisan_status"
        Me.cmbSeisan_status.Size = New System.Drawing.Size(133, 26)
        Me.cmbSeisan_status.TabIndex = 6
        '
        'Label12
        '
        Me.Label12.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label12.Location = New System.Drawing.Point(30, 185)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(114, 25)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "精算額確定日"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeisangak_fix_date
        '
        Me.txtSeisangak_fix_date.CustomFormat = "yyyy/MM/dd"
        Me.txtSeisangak_fix_date.Enabled = False
        Me.txtSeisangak_fix_date.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSeisangak_fix_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeisangak_fix_date.Location = New System.Drawing.Point(150, 185)
        Me.txtSeisangak_fix_date.Name = "txtSeisangak_fix_date"
        Me.txtSeisangak_fix_date.Size = New System.Drawing.Size(133, 25)
        Me.txtSeisangak_fix_date.TabIndex = 5
        Me.txtSeisangak_fix_date.TabStop = False
        Me.txtSeisangak_fix_date.Value = Nothing
        '
        'Label11
        '
        Me.Label11.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label11.Location = New System.Drawing.Point(30, 154)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(98, 25)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "解約理由"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCancel_reason
        '
        Me.txtCancel_reason.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtCancel_reason.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtCancel_reason.Location = New System.Drawing.Point(150, 154)
        Me.txtCancel_reason.MaxLength = 100
        Me.txtCancel_reason.Name = "txtCancel_reason"
        Me.txtCancel_reason.Size = New System.Drawing.Size(437, 25)
        Me.txtCancel_reason.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label10.Location = New System.Drawing.Point(30, 123)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(85, 25)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "解約日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCancel_date
        '
        Me.txtCancel_date.CustomFormat = "yyyy/MM/dd"
        Me.txtCancel_date.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtCancel_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtCancel_date.Location = New System.Drawing.Point(150, 123)
        Me.txtCancel_date.Name = "txtCancel_date"
        Me.txtCancel_date.Size = New System.Drawing.Size(133, 25)
        Me.txtCancel_date.TabIndex = 3
        Me.txtCancel_date.Value = Nothing
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(30, 64)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 25)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "受付担当者"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantou
        '
        Me.lblTantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTantou.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantou.Location = New System.Drawing.Point(358, 64)
        Me.lblTantou.Name = "lblTantou"
        Me.lblTantou.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTantou.Size = New System.Drawing.Size(229, 25)
        Me.lblTantou.TabIndex = 2
        Me.lblTantou.Text = "担当者名"
        Me.lblTantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnTantou
        '
        Me.btnTantou.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTantou.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTantou.Location = New System.Drawing.Point(326, 64)
        Me.btnTantou.Name = "btnTantou"
        Me.btnTantou.Size = New System.Drawing.Size(25, 25)
        Me.btnTantou.TabIndex = 2
        Me.btnTantou.Text = "🔍"
        Me.btnTantou.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label7.Location = New System.Drawing.Point(30, 33)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(114, 25)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "解約受付日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCancel_rcpt_date
        '
        Me.txtCancel_rcpt_date.CustomFormat = "yyyy/MM/dd"
        Me.txtCancel_rcpt_date.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtCancel_rcpt_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtCancel_rcpt_date.Location = New System.Drawing.Point(150, 33)
        Me.txtCancel_rcpt_date.Name = "txtCancel_rcpt_date"
        Me.txtCancel_rcpt_date.Size = New System.Drawing.Size(133, 25)
        Me.txtCancel_rcpt_date.TabIndex = 0
        Me.txtCancel_rcpt_date.Value = Nothing
        '
        'txtCancel_rcpt_tanto_id
        '
        Me.txtCancel_rcpt_tanto_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtCancel_rcpt_tanto_id.Location = New System.Drawing.Point(150, 64)
        Me.txtCancel_rcpt_tanto_id.MaxLength = 20
        Me.txtCancel_rcpt_tanto_id.Name = "txtCancel_rcpt_tanto_id"
        Me.txtCancel_rcpt_tanto_id.Size = New System.Drawing.Size(170, 25)
        Me.txtCancel_rcpt_tanto_id.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.SeaGreen
        Me.Label6.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(5, 95)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(1126, 22)
        Me.Label6.TabIndex = 110
        Me.Label6.Text = "解約状態"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.SeaGreen
        Me.Label21.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(5, 5)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(1126, 22)
        Me.Label21.TabIndex = 109
        Me.Label21.Text = "解約受付情報"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSeisan
        '
        Me.tabSeisan.Controls.Add(Me.tabSeisan_detail)
        Me.tabSeisan.Location = New System.Drawing.Point(4, 27)
        Me.tabSeisan.Name = "tabSeisan"
        Me.tabSeisan.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeisan.Size = New System.Drawing.Size(1162, 526)
        Me.tabSeisan.TabIndex = 1
        Me.tabSeisan.Text = "精算詳細"
        Me.tabSeisan.UseVisualStyleBackColor = True
        '
        'tabSeisan_detail
        '
        Me.tabSeisan_detail.Controls.Add(Me.tabSeisankeiyakusha)
        Me.tabSeisan_detail.Controls.Add(Me.tabSeisanyanushi)
        Me.tabSeisan_detail.Controls.Add(Me.tabKaiyaku)
        Me.tabSeisan_detail.Controls.Add(Me.tabSeisangoukei)
        Me.tabSeisan_detail.Location = New System.Drawing.Point(3, 5)
        Me.tabSeisan_detail.Name = "tabSeisan_detail"
        Me.tabSeisan_detail.SelectedIndex = 0
        Me.tabSeisan_detail.Size = New System.Drawing.Size(1152, 513)
        Me.tabSeisan_detail.TabIndex = 0
        '
        'tabSeisankeiyakusha
        '
        Me.tabSeisankeiyakusha.BackColor = System.Drawing.Color.Transparent
        Me.tabSeisankeiyakusha.Controls.Add(Me.tabKeiyakutsuki)
        Me.tabSeisankeiyakusha.Location = New System.Drawing.Point(4, 27)
        Me.tabSeisankeiyakusha.Name = "tabSeisankeiyakusha"
        Me.tabSeisankeiyakusha.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeisankeiyakusha.Size = New System.Drawing.Size(1144, 482)
        Me.tabSeisankeiyakusha.TabIndex = 0
        Me.tabSeisankeiyakusha.Text = "契約者との精算"
        Me.tabSeisankeiyakusha.UseVisualStyleBackColor = True
        '
        'tabKeiyakutsuki
        '
        Me.tabKeiyakutsuki.Controls.Add(Me.tabNyukin)
        Me.tabKeiyakutsuki.Controls.Add(Me.tabMinyukin)
        Me.tabKeiyakutsuki.Location = New System.Drawing.Point(7, 4)
        Me.tabKeiyakutsuki.Name = "tabKeiyakutsuki"
        Me.tabKeiyakutsuki.SelectedIndex = 0
        Me.tabKeiyakutsuki.Size = New System.Drawing.Size(1129, 464)
        Me.tabKeiyakutsuki.TabIndex = 0
        '
        'tabNyukin
        '
        Me.tabNyukin.Controls.Add(Me.Label5)
        Me.tabNyukin.Controls.Add(Me.dgvKaiyakuhi)
        Me.tabNyukin.Controls.Add(Me.Label18)
        Me.tabNyukin.Controls.Add(Me.dgvAzukari)
        Me.tabNyukin.Controls.Add(Me.Label17)
        Me.tabNyukin.Controls.Add(Me.Label16)
        Me.tabNyukin.Controls.Add(Me.btnHiwari)
        Me.tabNyukin.Controls.Add(Me.dgvKaiyakutsuki)
        Me.tabNyukin.Location = New System.Drawing.Point(4, 27)
        Me.tabNyukin.Name = "tabNyukin"
        Me.tabNyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNyukin.Size = New System.Drawing.Size(1121, 433)
        Me.tabNyukin.TabIndex = 0
        Me.tabNyukin.Text = "入金項目"
        Me.tabNyukin.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(100, 135)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(94, 25)
        Me.Label5.TabIndex = 140
        Me.Label5.Text = "日数："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvKaiyakuhi
        '
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakuhi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKaiyakuhi.ColumnHeadersHeight = 29
        Me.dgvKaiyakuhi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakuhi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Kaiyakuhi, Me.colSeikyugaku_Kaiyakuhi, Me.colZeikubun_Kaiyakuhi, Me.colZeiritsu_Kaiyakuhi, Me.colZeigaku_Kaiyakuhi, Me.colNyukinkubun_Kaiyakuhi, Me.colSeilyusaki_Kaiyakuhi, Me.colKeiyaku_Kaiyakuhi, Me.colSeikyusakimei_Kaiyakuhi})
        Me.dgvKaiyakuhi.EnableHeadersVisualStyles = False
        Me.dgvKaiyakuhi.Location = New System.Drawing.Point(5, 314)
        Me.dgvKaiyakuhi.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgvKaiyakuhi.Name = "dgvKaiyakuhi"
        Me.dgvKaiyakuhi.RowHeadersWidth = 30
        Me.dgvKaiyakuhi.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakuhi.RowTemplate.Height = 25
        Me.dgvKaiyakuhi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakuhi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakuhi.Size = New System.Drawing.Size(951, 106)
        Me.dgvKaiyakuhi.TabIndex = 139
        Me.dgvKaiyakuhi.TabStop = False
        '
        'colNyukin_Kaiyakuhi
        '
        Me.colNyukin_Kaiyakuhi.DropDownWidth = 150
        Me.colNyukin_Kaiyakuhi.HeaderText = "入金項目"
        Me.colNyukin_Kaiyakuhi.MinimumWidth = 6
        Me.colNyukin_Kaiyakuhi.Name = "colNyukin_Kaiyakuhi"
        Me.colNyukin_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukin_Kaiyakuhi.Width = 125
        '
        'colSeikyugaku_Kaiyakuhi
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colSeikyugaku_Kaiyakuhi.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSeikyugaku_Kaiyakuhi.HeaderText = "請求額"
        Me.colSeikyugaku_Kaiyakuhi.MinimumWidth = 6
        Me.colSeikyugaku_Kaiyakuhi.Name = "colSeikyugaku_Kaiyakuhi"
        Me.colSeikyugaku_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeikyugaku_Kaiyakuhi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyugaku_Kaiyakuhi.Width = 125
        '
        'colZeikubun_Kaiyakuhi
        '
        Me.colZeikubun_Kaiyakuhi.HeaderText = "税区分"
        Me.colZeikubun_Kaiyakuhi.MinimumWidth = 6
        Me.colZeikubun_Kaiyakuhi.Name = "colZeikubun_Kaiyakuhi"
        Me.colZeikubun_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeikubun_Kaiyakuhi.Width = 80
        '
        'colZeiritsu_Kaiyakuhi
        '
        Me.colZeiritsu_Kaiyakuhi.HeaderText = "税率"
        Me.colZeiritsu_Kaiyakuhi.MinimumWidth = 6
        Me.colZeiritsu_Kaiyakuhi.Name = "colZeiritsu_Kaiyakuhi"
        Me.colZeiritsu_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeiritsu_Kaiyakuhi.Width = 80
        '
        'colZeigaku_Kaiyakuhi
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colZeigaku_Kaiyakuhi.DefaultCellStyle = DataGridViewCellStyle5
        Me.colZeigaku_Kaiyakuhi.HeaderText = "税額"
        Me.colZeigaku_Kaiyakuhi.MaxInputLength = 9
        Me.colZeigaku_Kaiyakuhi.MinimumWidth = 6
        Me.colZeigaku_Kaiyakuhi.Name = "colZeigaku_Kaiyakuhi"
        Me.colZeigaku_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeigaku_Kaiyakuhi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Kaiyakuhi.Width = 125
        '
        'colNyukinkubun_Kaiyakuhi
        '
        Me.colNyukinkubun_Kaiyakuhi.HeaderText = "入金区分"
        Me.colNyukinkubun_Kaiyakuhi.MinimumWidth = 6
        Me.colNyukinkubun_Kaiyakuhi.Name = "colNyukinkubun_Kaiyakuhi"
        Me.colNyukinkubun_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukinkubun_Kaiyakuhi.Width = 80
        '
        'colSeilyusaki_Kaiyakuhi
        '
        Me.colSeilyusaki_Kaiyakuhi.HeaderText = "請求先"
        Me.colSeilyusaki_Kaiyakuhi.MaxInputLength = 9
        Me.colSeilyusaki_Kaiyakuhi.MinimumWidth = 6
        Me.colSeilyusaki_Kaiyakuhi.Name = "colSeilyusaki_Kaiyakuhi"
        Me.colSeilyusaki_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeilyusaki_Kaiyakuhi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeilyusaki_Kaiyakuhi.Width = 125
        '
        'colKeiyaku_Kaiyakuhi
        '
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle6.NullValue = "🔍"
        Me.colKeiyaku_Kaiyakuhi.DefaultCellStyle = DataGridViewCellStyle6
        Me.colKeiyaku_Kaiyakuhi.HeaderText = ""
        Me.colKeiyaku_Kaiyakuhi.MinimumWidth = 6
        Me.colKeiyaku_Kaiyakuhi.Name = "colKeiyaku_Kaiyakuhi"
        Me.colKeiyaku_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKeiyaku_Kaiyakuhi.Text = "🔍"
        Me.colKeiyaku_Kaiyakuhi.UseColumnTextForButtonValue = True
        Me.colKeiyaku_Kaiyakuhi.Width = 30
        '
        'colSeikyusakimei_Kaiyakuhi
        '
        Me.colSeikyusakimei_Kaiyakuhi.HeaderText = "請求先"
        Me.colSeikyusakimei_Kaiyakuhi.MinimumWidth = 6
        Me.colSeikyusakimei_Kaiyakuhi.Name = "colSeikyusakimei_Kaiyakuhi"
        Me.colSeikyusakimei_Kaiyakuhi.ReadOnly = True
        Me.colSeikyusakimei_Kaiyakuhi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeikyusakimei_Kaiyakuhi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusakimei_Kaiyakuhi.Width = 125
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.SeaGreen
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(5, 291)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(1100, 22)
        Me.Label18.TabIndex = 138
        Me.Label18.Text = "解約費"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvAzukari
        '
        Me.dgvAzukari.AllowUserToAddRows = False
        Me.dgvAzukari.AllowUserToResizeColumns = False
        Me.dgvAzukari.AllowUserToResizeRows = False
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAzukari.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvAzukari.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAzukari.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Azukari, Me.colHenkingaku_Azukari, Me.colZeikubun_Azukari, Me.colZeiritsu_Azukari, Me.colZeigaku_Azukari, Me.colHenkinsaki_Azukari, Me.colKeiyaku_Azukari, Me.colHenkinsakimei_Azukari, Me.hidNyukin_Azukari, Me.hidZeikubun_Azukari, Me.hidNyukinkubun_Azukari})
        Me.dgvAzukari.EnableHeadersVisualStyles = False
        Me.dgvAzukari.Location = New System.Drawing.Point(5, 184)
        Me.dgvAzukari.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgvAzukari.Name = "dgvAzukari"
        Me.dgvAzukari.RowHeadersWidth = 30
        Me.dgvAzukari.RowTemplate.Height = 25
        Me.dgvAzukari.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAzukari.Size = New System.Drawing.Size(951, 106)
        Me.dgvAzukari.TabIndex = 137
        Me.dgvAzukari.TabStop = False
        '
        'colNyukin_Azukari
        '
        Me.colNyukin_Azukari.HeaderText = "入金項目"
        Me.colNyukin_Azukari.MinimumWidth = 6
        Me.colNyukin_Azukari.Name = "colNyukin_Azukari"
        Me.colNyukin_Azukari.ReadOnly = True
        Me.colNyukin_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNyukin_Azukari.Width = 125
        '
        'colHenkingaku_Azukari
        '
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colHenkingaku_Azukari.DefaultCellStyle = DataGridViewCellStyle10
        Me.colHenkingaku_Azukari.HeaderText = "返金額"
        Me.colHenkingaku_Azukari.MaxInputLength = 9
        Me.colHenkingaku_Azukari.MinimumWidth = 6
        Me.colHenkingaku_Azukari.Name = "colHenkingaku_Azukari"
        Me.colHenkingaku_Azukari.ReadOnly = True
        Me.colHenkingaku_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHenkingaku_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHenkingaku_Azukari.Width = 125
        '
        'colZeikubun_Azukari
        '
        Me.colZeikubun_Azukari.HeaderText = "税区分"
        Me.colZeikubun_Azukari.MinimumWidth = 6
        Me.colZeikubun_Azukari.Name = "colZeikubun_Azukari"
        Me.colZeikubun_Azukari.ReadOnly = True
        Me.colZeikubun_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeikubun_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeikubun_Azukari.Width = 80
        '
        'colZeiritsu_Azukari
        '
        Me.colZeiritsu_Azukari.HeaderText = "税率"
        Me.colZeiritsu_Azukari.MinimumWidth = 6
        Me.colZeiritsu_Azukari.Name = "colZeiritsu_Azukari"
        Me.colZeiritsu_Azukari.ReadOnly = True
        Me.colZeiritsu_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeiritsu_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeiritsu_Azukari.Width = 80
        '
        'colZeigaku_Azukari
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colZeigaku_Azukari.DefaultCellStyle = DataGridViewCellStyle2
        Me.colZeigaku_Azukari.HeaderText = "税額"
        Me.colZeigaku_Azukari.MaxInputLength = 9
        Me.colZeigaku_Azukari.MinimumWidth = 6
        Me.colZeigaku_Azukari.Name = "colZeigaku_Azukari"
        Me.colZeigaku_Azukari.ReadOnly = True
        Me.colZeigaku_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeigaku_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Azukari.Width = 125
        '
        'colHenkinsaki_Azukari
        '
        Me.colHenkinsaki_Azukari.HeaderText = "返金先"
        Me.colHenkinsaki_Azukari.MaxInputLength = 9
        Me.colHenkinsaki_Azukari.MinimumWidth = 6
        Me.colHenkinsaki_Azukari.Name = "colHenkinsaki_Azukari"
        Me.colHenkinsaki_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHenkinsaki_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHenkinsaki_Azukari.Width = 125
        '
        'colKeiyaku_Azukari
        '
        Me.colKeiyaku_Azukari.HeaderText = ""
        Me.colKeiyaku_Azukari.MinimumWidth = 6
        Me.colKeiyaku_Azukari.Name = "colKeiyaku_Azukari"
        Me.colKeiyaku_Azukari.ReadOnly = True
        Me.colKeiyaku_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeiyaku_Azukari.Text = "🔍"
        Me.colKeiyaku_Azukari.UseColumnTextForButtonValue = True
        Me.colKeiyaku_Azukari.Width = 30
        '
        'colHenkinsakimei_Azukari
        '
        Me.colHenkinsakimei_Azukari.HeaderText = "返金先名"
        Me.colHenkinsakimei_Azukari.MinimumWidth = 6
        Me.colHenkinsakimei_Azukari.Name = "colHenkinsakimei_Azukari"
        Me.colHenkinsakimei_Azukari.ReadOnly = True
        Me.colHenkinsakimei_Azukari.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHenkinsakimei_Azukari.Width = 125
        '
        'hidNyukin_Azukari
        '
        Me.hidNyukin_Azukari.HeaderText = "入金項目_隠し項目"
        Me.hidNyukin_Azukari.MinimumWidth = 6
        Me.hidNyukin_Azukari.Name = "hidNyukin_Azukari"
        Me.hidNyukin_Azukari.Visible = False
        Me.hidNyukin_Azukari.Width = 125
        '
        'hidZeikubun_Azukari
        '
        Me.hidZeikubun_Azukari.HeaderText = "税区分_隠し項目"
        Me.hidZeikubun_Azukari.MinimumWidth = 6
        Me.hidZeikubun_Azukari.Name = "hidZeikubun_Azukari"
        Me.hidZeikubun_Azukari.Visible = False
        Me.hidZeikubun_Azukari.Width = 125
        '
        'hidNyukinkubun_Azukari
        '
        Me.hidNyukinkubun_Azukari.HeaderText = "入金区分_隠し項目"
        Me.hidNyukinkubun_Azukari.MinimumWidth = 6
        Me.hidNyukinkubun_Azukari.Name = "hidNyukinkubun_Azukari"
        Me.hidNyukinkubun_Azukari.Visible = False
        Me.hidNyukinkubun_Azukari.Width = 125
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.SeaGreen
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(5, 161)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(1100, 22)
        Me.Label17.TabIndex = 136
        Me.Label17.Text = "預り敷金"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.SeaGreen
        Me.Label16.ForeColor = System.Drawing.Color.White
        Me.Label16.Location = New System.Drawing.Point(5, 5)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(1100, 22)
        Me.Label16.TabIndex = 135
        Me.Label16.Text = "解約月賃料"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHiwari
        '
        Me.btnHiwari.Location = New System.Drawing.Point(5, 135)
        Me.btnHiwari.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.btnHiwari.Name = "btnHiwari"
        Me.btnHiwari.Size = New System.Drawing.Size(90, 25)
        Me.btnHiwari.TabIndex = 0
        Me.btnHiwari.Text = "日割計算"
        Me.btnHiwari.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnHiwari.UseVisualStyleBackColor = True
        '
        'dgvKaiyakutsuki
        '
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle14.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakutsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.dgvKaiyakutsuki.ColumnHeadersHeight = 29
        Me.dgvKaiyakutsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakutsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Kaiyaku, Me.colSeikyugaku_Kaiyaku, Me.colZeikubun_Kaiyaku, Me.colZeiritsu_Kaiyaku, Me.colZeigaku_Kaiyaku, Me.colNyukinkubun_Kaiyaku, Me.colKeiyakusha_Kaiyaku, Me.colKeiyaku_Kaiyaku, Me.colKeiyakushamei_Kaiyaku, Me.hidSeikyugaku_Kaiyaku, Me.hidZeigaku_Kaiyaku})
        Me.dgvKaiyakutsuki.EnableHeadersVisualStyles = False
        Me.dgvKaiyakutsuki.Location = New System.Drawing.Point(5, 28)
        Me.dgvKaiyakutsuki.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgvKaiyakutsuki.Name = "dgvKaiyakutsuki"
        Me.dgvKaiyakutsuki.RowHeadersWidth = 30
        Me.dgvKaiyakutsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakutsuki.RowTemplate.Height = 25
        Me.dgvKaiyakutsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakutsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakutsuki.Size = New System.Drawing.Size(951, 106)
        Me.dgvKaiyakutsuki.TabIndex = 134
        Me.dgvKaiyakutsuki.TabStop = False
        '
        'colNyukin_Kaiyaku
        '
        Me.colNyukin_Kaiyaku.DropDownWidth = 170
        Me.colNyukin_Kaiyaku.HeaderText = "入金項目"
        Me.colNyukin_Kaiyaku.MinimumWidth = 6
        Me.colNyukin_Kaiyaku.Name = "colNyukin_Kaiyaku"
        Me.colNyukin_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukin_Kaiyaku.Width = 125
        '
        'colSeikyugaku_Kaiyaku
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colSeikyugaku_Kaiyaku.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSeikyugaku_Kaiyaku.HeaderText = "請求額"
        Me.colSeikyugaku_Kaiyaku.MaxInputLength = 9
        Me.colSeikyugaku_Kaiyaku.MinimumWidth = 6
        Me.colSeikyugaku_Kaiyaku.Name = "colSeikyugaku_Kaiyaku"
        Me.colSeikyugaku_Kaiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyugaku_Kaiyaku.Width = 125
        '
        'colZeikubun_Kaiyaku
        '
        Me.colZeikubun_Kaiyaku.HeaderText = "税区分"
        Me.colZeikubun_Kaiyaku.MinimumWidth = 6
        Me.colZeikubun_Kaiyaku.Name = "colZeikubun_Kaiyaku"
        Me.colZeikubun_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeikubun_Kaiyaku.Width = 80
        '
        'colZeiritsu_Kaiyaku
        '
        Me.colZeiritsu_Kaiyaku.HeaderText = "税率"
        Me.colZeiritsu_Kaiyaku.MinimumWidth = 6
        Me.colZeiritsu_Kaiyaku.Name = "colZeiritsu_Kaiyaku"
        Me.colZeiritsu_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeiritsu_Kaiyaku.Width = 80
        '
        'colZeigaku_Kaiyaku
        '
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colZeigaku_Kaiyaku.DefaultCellStyle = DataGridViewCellStyle7
        Me.colZeigaku_Kaiyaku.HeaderText = "税額"
        Me.colZeigaku_Kaiyaku.MaxInputLength = 9
        Me.colZeigaku_Kaiyaku.MinimumWidth = 6
        Me.colZeigaku_Kaiyaku.Name = "colZeigaku_Kaiyaku"
        Me.colZeigaku_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeigaku_Kaiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Kaiyaku.Width = 125
        '
        'colNyukinkubun_Kaiyaku
        '
        Me.colNyukinkubun_Kaiyaku.HeaderText = "入金区分"
        Me.colNyukinkubun_Kaiyaku.MinimumWidth = 6
        Me.colNyukinkubun_Kaiyaku.Name = "colNyukinkubun_Kaiyaku"
        Me.colNyukinkubun_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukinkubun_Kaiyaku.Width = 80
        '
        'colKeiyakusha_Kaiyaku
        '
        Me.colKeiyakusha_Kaiyaku.HeaderText = "契約者"
        Me.colKeiyakusha_Kaiyaku.MaxInputLength = 9
        Me.colKeiyakusha_Kaiyaku.MinimumWidth = 6
        Me.colKeiyakusha_Kaiyaku.Name = "colKeiyakusha_Kaiyaku"
        Me.colKeiyakusha_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKeiyakusha_Kaiyaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKeiyakusha_Kaiyaku.Width = 125
        '
        'colKeiyaku_Kaiyaku
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle8.NullValue = "🔍"
        Me.colKeiyaku_Kaiyaku.DefaultCellStyle = DataGridViewCellStyle8
        Me.colKeiyaku_Kaiyaku.HeaderText = ""
        Me.colKeiyaku_Kaiyaku.MinimumWidth = 6
        Me.colKeiyaku_Kaiyaku.Name = "colKeiyaku_Kaiyaku"
        Me.colKeiyaku_Kaiyaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKeiyaku_Kaiyaku.Text = "🔍"
        Me.colKeiyaku_Kaiyaku.UseColumnTextForButtonValue = True
        Me.colKeiyaku_Kaiyaku.Width = 30
        '
        'colKeiyakushamei_Kaiyaku
        '
        Me.colKeiyakushamei_Kaiyaku.HeaderText = "契約者名"
        Me.colKeiyakushamei_Kaiyaku.MaxInputLength = 100
        Me.colKeiyakushamei_Kaiyaku.MinimumWidth = 6
        Me.colKeiyakushamei_Kaiyaku.Name = "colKeiyakushamei_Kaiyaku"
        Me.colKeiyakushamei_Kaiyaku.ReadOnly = True
        Me.colKeiyakushamei_Kaiyaku.Width = 125
        '
        'hidSeikyugaku_Kaiyaku
        '
        Me.hidSeikyugaku_Kaiyaku.HeaderText = "請求額_隠し項目"
        Me.hidSeikyugaku_Kaiyaku.MinimumWidth = 6
        Me.hidSeikyugaku_Kaiyaku.Name = "hidSeikyugaku_Kaiyaku"
        Me.hidSeikyugaku_Kaiyaku.Visible = False
        Me.hidSeikyugaku_Kaiyaku.Width = 125
        '
        'hidZeigaku_Kaiyaku
        '
        Me.hidZeigaku_Kaiyaku.HeaderText = "税額_隠し項目"
        Me.hidZeigaku_Kaiyaku.MinimumWidth = 6
        Me.hidZeigaku_Kaiyaku.Name = "hidZeigaku_Kaiyaku"
        Me.hidZeigaku_Kaiyaku.Visible = False
        Me.hidZeigaku_Kaiyaku.Width = 125
        '
        'tabMinyukin
        '
        Me.tabMinyukin.Controls.Add(Me.dgvKazyo)
        Me.tabMinyukin.Controls.Add(Me.Label20)
        Me.tabMinyukin.Controls.Add(Me.dgvMishu)
        Me.tabMinyukin.Controls.Add(Me.Label19)
        Me.tabMinyukin.Location = New System.Drawing.Point(4, 24)
        Me.tabMinyukin.Name = "tabMinyukin"
        Me.tabMinyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMinyukin.Size = New System.Drawing.Size(1121, 436)
        Me.tabMinyukin.TabIndex = 1
        Me.tabMinyukin.Text = "未収金・過剰入金"
        Me.tabMinyukin.UseVisualStyleBackColor = True
        '
        'dgvKazyo
        '
        Me.dgvKazyo.AllowUserToAddRows = False
        Me.dgvKazyo.AllowUserToDeleteRows = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKazyo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvKazyo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKazyo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Kazyo, Me.colNyukinhi_Kazyo, Me.colNyukingaku_Kazyo, Me.colSeikyusaki_Kazyo, Me.colSeikyusakimei_Kazyo})
        Me.dgvKazyo.EnableHeadersVisualStyles = False
        Me.dgvKazyo.Location = New System.Drawing.Point(5, 183)
        Me.dgvKazyo.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgvKazyo.Name = "dgvKazyo"
        Me.dgvKazyo.ReadOnly = True
        Me.dgvKazyo.RowHeadersVisible = False
        Me.dgvKazyo.RowHeadersWidth = 51
        Me.dgvKazyo.RowTemplate.Height = 25
        Me.dgvKazyo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKazyo.Size = New System.Drawing.Size(669, 128)
        Me.dgvKazyo.TabIndex = 135
        Me.dgvKazyo.TabStop = False
        '
        'colNyukin_Kazyo
        '
        Me.colNyukin_Kazyo.HeaderText = "入金項目"
        Me.colNyukin_Kazyo.MinimumWidth = 6
        Me.colNyukin_Kazyo.Name = "colNyukin_Kazyo"
        Me.colNyukin_Kazyo.ReadOnly = True
        Me.colNyukin_Kazyo.Width = 125
        '
        'colNyukinhi_Kazyo
        '
        Me.colNyukinhi_Kazyo.HeaderText = "入金日"
        Me.colNyukinhi_Kazyo.MinimumWidth = 6
        Me.colNyukinhi_Kazyo.Name = "colNyukinhi_Kazyo"
        Me.colNyukinhi_Kazyo.ReadOnly = True
        Me.colNyukinhi_Kazyo.Width = 125
        '
        'colNyukingaku_Kazyo
        '
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,0"
        Me.colNyukingaku_Kazyo.DefaultCellStyle = DataGridViewCellStyle16
        Me.colNyukingaku_Kazyo.HeaderText = "入金額"
        Me.colNyukingaku_Kazyo.MinimumWidth = 6
        Me.colNyukingaku_Kazyo.Name = "colNyukingaku_Kazyo"
        Me.colNyukingaku_Kazyo.ReadOnly = True
        Me.colNyukingaku_Kazyo.Width = 125
        '
        'colSeikyusaki_Kazyo
        '
        Me.colSeikyusaki_Kazyo.HeaderText = "請求先"
        Me.colSeikyusaki_Kazyo.MinimumWidth = 6
        Me.colSeikyusaki_Kazyo.Name = "colSeikyusaki_Kazyo"
        Me.colSeikyusaki_Kazyo.ReadOnly = True
        Me.colSeikyusaki_Kazyo.Width = 125
        '
        'colSeikyusakimei_Kazyo
        '
        Me.colSeikyusakimei_Kazyo.HeaderText = "請求先名"
        Me.colSeikyusakimei_Kazyo.MinimumWidth = 6
        Me.colSeikyusakimei_Kazyo.Name = "colSeikyusakimei_Kazyo"
        Me.colSeikyusakimei_Kazyo.ReadOnly = True
        Me.colSeikyusakimei_Kazyo.Width = 125
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.SeaGreen
        Me.Label20.ForeColor = System.Drawing.Color.White
        Me.Label20.Location = New System.Drawing.Point(5, 159)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(927, 22)
        Me.Label20.TabIndex = 134
        Me.Label20.Text = "過剰金"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvMishu
        '
        Me.dgvMishu.AllowUserToAddRows = False
        Me.dgvMishu.AllowUserToDeleteRows = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle17.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMishu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvMishu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMishu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Mishu, Me.colGaitoutsuki_Mishu, Me.colZeikubun_Mishu, Me.colSeikyusaki_Mishu, Me.colSeikyusakimei_Mishu, Me.colNyukinkubun_Mishu})
        Me.dgvMishu.EnableHeadersVisualStyles = False
        Me.dgvMishu.Location = New System.Drawing.Point(5, 29)
        Me.dgvMishu.Margin = New System.Windows.Forms.Padding(3, 0, 3, 0)
        Me.dgvMishu.Name = "dgvMishu"
        Me.dgvMishu.ReadOnly = True
        Me.dgvMishu.RowHeadersVisible = False
        Me.dgvMishu.RowHeadersWidth = 51
        Me.dgvMishu.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMishu.RowTemplate.Height = 25
        Me.dgvMishu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMishu.Size = New System.Drawing.Size(927, 128)
        Me.dgvMishu.TabIndex = 133
        Me.dgvMishu.TabStop = False
        '
        'colNyukin_Mishu
        '
        Me.colNyukin_Mishu.HeaderText = "入金項目"
        Me.colNyukin_Mishu.MinimumWidth = 6
        Me.colNyukin_Mishu.Name = "colNyukin_Mishu"
        Me.colNyukin_Mishu.ReadOnly = True
        Me.colNyukin_Mishu.Width = 125
        '
        'colGaitoutsuki_Mishu
        '
        Me.colGaitoutsuki_Mishu.HeaderText = "該当月"
        Me.colGaitoutsuki_Mishu.MinimumWidth = 6
        Me.colGaitoutsuki_Mishu.Name = "colGaitoutsuki_Mishu"
        Me.colGaitoutsuki_Mishu.ReadOnly = True
        Me.colGaitoutsuki_Mishu.Width = 125
        '
        'colZeikubun_Mishu
        '
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "#,0"
        Me.colZeikubun_Mishu.DefaultCellStyle = DataGridViewCellStyle18
        Me.colZeikubun_Mishu.HeaderText = "請求額"
        Me.colZeikubun_Mishu.MinimumWidth = 6
        Me.colZeikubun_Mishu.Name = "colZeikubun_Mishu"
        Me.colZeikubun_Mishu.ReadOnly = True
        Me.colZeikubun_Mishu.Width = 125
        '
        'colSeikyusaki_Mishu
        '
        Me.colSeikyusaki_Mishu.HeaderText = "請求先"
        Me.colSeikyusaki_Mishu.MinimumWidth = 6
        Me.colSeikyusaki_Mishu.Name = "colSeikyusaki_Mishu"
        Me.colSeikyusaki_Mishu.ReadOnly = True
        Me.colSeikyusaki_Mishu.Width = 125
        '
        'colSeikyusakimei_Mishu
        '
        Me.colSeikyusakimei_Mishu.HeaderText = "請求先名"
        Me.colSeikyusakimei_Mishu.MinimumWidth = 6
        Me.colSeikyusakimei_Mishu.Name = "colSeikyusakimei_Mishu"
        Me.colSeikyusakimei_Mishu.ReadOnly = True
        Me.colSeikyusakimei_Mishu.Width = 125
        '
        'colNyukinkubun_Mishu
        '
        Me.colNyukinkubun_Mishu.HeaderText = "入金区分"
        Me.colNyukinkubun_Mishu.MinimumWidth = 6
        Me.colNyukinkubun_Mishu.Name = "colNyukinkubun_Mishu"
        Me.colNyukinkubun_Mishu.ReadOnly = True
        Me.colNyukinkubun_Mishu.Width = 125
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.SeaGreen
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(5, 5)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(927, 22)
        Me.Label19.TabIndex = 132
        Me.Label19.Text = "解約月以前の未収金額"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSeisanyanushi
        '
        Me.tabSeisanyanushi.Controls.Add(Me.dgvAzukarihosho)
        Me.tabSeisanyanushi.Controls.Add(Me.Label22)
        Me.tabSeisanyanushi.Location = New System.Drawing.Point(4, 24)
        Me.tabSeisanyanushi.Name = "tabSeisanyanushi"
        Me.tabSeisanyanushi.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeisanyanushi.Size = New System.Drawing.Size(1144, 485)
        Me.tabSeisanyanushi.TabIndex = 1
        Me.tabSeisanyanushi.Text = "家主との精算"
        Me.tabSeisanyanushi.UseVisualStyleBackColor = True
        '
        'dgvAzukarihosho
        '
        Me.dgvAzukarihosho.AllowUserToAddRows = False
        Me.dgvAzukarihosho.AllowUserToDeleteRows = False
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAzukarihosho.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvAzukarihosho.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAzukarihosho.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Azukarihosho, Me.colSeikyugaku_Azukarihosho, Me.colHenkingaku_Azukarihosho, Me.colYanushiazukari_Azukarihosho})
        Me.dgvAzukarihosho.EnableHeadersVisualStyles = False
        Me.dgvAzukarihosho.Location = New System.Drawing.Point(5, 28)
        Me.dgvAzukarihosho.Name = "dgvAzukarihosho"
        Me.dgvAzukarihosho.ReadOnly = True
        Me.dgvAzukarihosho.RowHeadersVisible = False
        Me.dgvAzukarihosho.RowHeadersWidth = 51
        Me.dgvAzukarihosho.RowTemplate.Height = 25
        Me.dgvAzukarihosho.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvAzukarihosho.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAzukarihosho.Size = New System.Drawing.Size(582, 170)
        Me.dgvAzukarihosho.TabIndex = 112
        Me.dgvAzukarihosho.TabStop = False
        '
        'colNyukin_Azukarihosho
        '
        Me.colNyukin_Azukarihosho.HeaderText = "入金項目"
        Me.colNyukin_Azukarihosho.MinimumWidth = 6
        Me.colNyukin_Azukarihosho.Name = "colNyukin_Azukarihosho"
        Me.colNyukin_Azukarihosho.ReadOnly = True
        Me.colNyukin_Azukarihosho.Width = 125
        '
        'colSeikyugaku_Azukarihosho
        '
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "#,0"
        Me.colSeikyugaku_Azukarihosho.DefaultCellStyle = DataGridViewCellStyle20
        Me.colSeikyugaku_Azukarihosho.HeaderText = "請求額"
        Me.colSeikyugaku_Azukarihosho.MinimumWidth = 6
        Me.colSeikyugaku_Azukarihosho.Name = "colSeikyugaku_Azukarihosho"
        Me.colSeikyugaku_Azukarihosho.ReadOnly = True
        Me.colSeikyugaku_Azukarihosho.Width = 125
        '
        'colHenkingaku_Azukarihosho
        '
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "#,0"
        Me.colHenkingaku_Azukarihosho.DefaultCellStyle = DataGridViewCellStyle21
        Me.colHenkingaku_Azukarihosho.HeaderText = "送金額"
        Me.colHenkingaku_Azukarihosho.MinimumWidth = 6
        Me.colHenkingaku_Azukarihosho.Name = "colHenkingaku_Azukarihosho"
        Me.colHenkingaku_Azukarihosho.ReadOnly = True
        Me.colHenkingaku_Azukarihosho.Width = 125
        '
        'colYanushiazukari_Azukarihosho
        '
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "#,0"
        Me.colYanushiazukari_Azukarihosho.DefaultCellStyle = DataGridViewCellStyle22
        Me.colYanushiazukari_Azukarihosho.HeaderText = "家主預り金"
        Me.colYanushiazukari_Azukarihosho.MinimumWidth = 6
        Me.colYanushiazukari_Azukarihosho.Name = "colYanushiazukari_Azukarihosho"
        Me.colYanushiazukari_Azukarihosho.ReadOnly = True
        Me.colYanushiazukari_Azukarihosho.Width = 125
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.SeaGreen
        Me.Label22.ForeColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(5, 5)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(582, 22)
        Me.Label22.TabIndex = 111
        Me.Label22.Text = "本契約における家主の預り敷金・保証金"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKaiyaku
        '
        Me.tabKaiyaku.Controls.Add(Me.txtSeikyuhi_Keiyaku)
        Me.tabKaiyaku.Controls.Add(Me.Label4)
        Me.tabKaiyaku.Controls.Add(Me.Label25)
        Me.tabKaiyaku.Controls.Add(Me.btnExec)
        Me.tabKaiyaku.Controls.Add(Me.txtSeikyuhi)
        Me.tabKaiyaku.Controls.Add(Me.txtKozyohi)
        Me.tabKaiyaku.Controls.Add(Me.Label27)
        Me.tabKaiyaku.Controls.Add(Me.Label26)
        Me.tabKaiyaku.Controls.Add(Me.gbSeisan)
        Me.tabKaiyaku.Controls.Add(Me.dgvSeikyu)
        Me.tabKaiyaku.Controls.Add(Me.Label24)
        Me.tabKaiyaku.Controls.Add(Me.Label23)
        Me.tabKaiyaku.Controls.Add(Me.dgvYanushi)
        Me.tabKaiyaku.Location = New System.Drawing.Point(4, 24)
        Me.tabKaiyaku.Name = "tabKaiyaku"
        Me.tabKaiyaku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKaiyaku.Size = New System.Drawing.Size(1144, 485)
        Me.tabKaiyaku.TabIndex = 2
        Me.tabKaiyaku.Text = "解約修繕(原状回復)"
        Me.tabKaiyaku.UseVisualStyleBackColor = True
        '
        'txtSeikyuhi_Keiyaku
        '
        Me.txtSeikyuhi_Keiyaku.CustomFormat = ""
        Me.txtSeikyuhi_Keiyaku.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuhi_Keiyaku.Location = New System.Drawing.Point(266, 35)
        Me.txtSeikyuhi_Keiyaku.Name = "txtSeikyuhi_Keiyaku"
        Me.txtSeikyuhi_Keiyaku.Size = New System.Drawing.Size(133, 25)
        Me.txtSeikyuhi_Keiyaku.TabIndex = 0
        Me.txtSeikyuhi_Keiyaku.Value = Nothing
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(203, 35)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(44, 25)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "請求日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(7, 177)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(70, 23)
        Me.Label25.TabIndex = 114
        Me.Label25.Text = "家主請求"
        '
        'btnExec
        '
        Me.btnExec.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnExec.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExec.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExec.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExec.Location = New System.Drawing.Point(18, 391)
        Me.btnExec.Name = "btnExec"
        Me.btnExec.Size = New System.Drawing.Size(105, 35)
        Me.btnExec.TabIndex = 4
        Me.btnExec.Text = "実行"
        Me.btnExec.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExec.UseVisualStyleBackColor = False
        '
        'txtSeikyuhi
        '
        Me.txtSeikyuhi.CustomFormat = ""
        Me.txtSeikyuhi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuhi.Location = New System.Drawing.Point(266, 250)
        Me.txtSeikyuhi.Name = "txtSeikyuhi"
        Me.txtSeikyuhi.Size = New System.Drawing.Size(133, 25)
        Me.txtSeikyuhi.TabIndex = 3
        Me.txtSeikyuhi.Value = Nothing
        '
        'txtKozyohi
        '
        Me.txtKozyohi.CustomFormat = ""
        Me.txtKozyohi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKozyohi.Location = New System.Drawing.Point(266, 217)
        Me.txtKozyohi.Name = "txtKozyohi"
        Me.txtKozyohi.Size = New System.Drawing.Size(133, 25)
        Me.txtKozyohi.TabIndex = 2
        Me.txtKozyohi.Value = Nothing
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(203, 250)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(44, 25)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "請求日"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(203, 217)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(44, 25)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "控除日"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'gbSeisan
        '
        Me.gbSeisan.Controls.Add(Me.rbSeikyu)
        Me.gbSeisan.Controls.Add(Me.rbKozyo)
        Me.gbSeisan.Location = New System.Drawing.Point(58, 200)
        Me.gbSeisan.Name = "gbSeisan"
        Me.gbSeisan.Size = New System.Drawing.Size(140, 79)
        Me.gbSeisan.TabIndex = 1
        Me.gbSeisan.TabStop = False
        Me.gbSeisan.Text = "精算方法"
        '
        'rbSeikyu
        '
        Me.rbSeikyu.AutoSize = True
        Me.rbSeikyu.Location = New System.Drawing.Point(28, 48)
        Me.rbSeikyu.Name = "rbSeikyu"
        Me.rbSeikyu.Size = New System.Drawing.Size(86, 22)
        Me.rbSeikyu.TabIndex = 1
        Me.rbSeikyu.TabStop = True
        Me.rbSeikyu.Text = "　請求する"
        Me.rbSeikyu.UseVisualStyleBackColor = True
        '
        'rbKozyo
        '
        Me.rbKozyo.AutoSize = True
        Me.rbKozyo.Location = New System.Drawing.Point(28, 20)
        Me.rbKozyo.Name = "rbKozyo"
        Me.rbKozyo.Size = New System.Drawing.Size(86, 22)
        Me.rbKozyo.TabIndex = 0
        Me.rbKozyo.TabStop = True
        Me.rbKozyo.Text = "　控除する"
        Me.rbKozyo.UseVisualStyleBackColor = True
        '
        'dgvSeikyu
        '
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle26.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle26.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle26.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle26.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle26.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle26.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle26
        Me.dgvSeikyu.ColumnHeadersHeight = 29
        Me.dgvSeikyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSeikyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Seikyu, Me.colSeikyugaku_Seikyu, Me.colZeikubun_Seikyu, Me.colZeiritsu_Seikyu, Me.colZeigaku_Seikyu, Me.colNyukinkubun_Seikyu, Me.colSeikyusaki_Seikyu, Me.colKeiyaku_Seikyu, Me.colSeikyusakimei_Seikyu})
        Me.dgvSeikyu.EnableHeadersVisualStyles = False
        Me.dgvSeikyu.Location = New System.Drawing.Point(18, 68)
        Me.dgvSeikyu.Name = "dgvSeikyu"
        Me.dgvSeikyu.RowHeadersWidth = 30
        Me.dgvSeikyu.RowTemplate.Height = 25
        Me.dgvSeikyu.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvSeikyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyu.Size = New System.Drawing.Size(1057, 106)
        Me.dgvSeikyu.TabIndex = 113
        Me.dgvSeikyu.TabStop = False
        '
        'colNyukin_Seikyu
        '
        Me.colNyukin_Seikyu.DropDownWidth = 150
        Me.colNyukin_Seikyu.HeaderText = "入金項目"
        Me.colNyukin_Seikyu.MinimumWidth = 6
        Me.colNyukin_Seikyu.Name = "colNyukin_Seikyu"
        Me.colNyukin_Seikyu.Width = 125
        '
        'colSeikyugaku_Seikyu
        '
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle27.Format = "#,0"
        DataGridViewCellStyle27.NullValue = Nothing
        Me.colSeikyugaku_Seikyu.DefaultCellStyle = DataGridViewCellStyle27
        Me.colSeikyugaku_Seikyu.HeaderText = "請求額"
        Me.colSeikyugaku_Seikyu.MaxInputLength = 9
        Me.colSeikyugaku_Seikyu.MinimumWidth = 6
        Me.colSeikyugaku_Seikyu.Name = "colSeikyugaku_Seikyu"
        Me.colSeikyugaku_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeikyugaku_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyugaku_Seikyu.Width = 125
        '
        'colZeikubun_Seikyu
        '
        Me.colZeikubun_Seikyu.HeaderText = "税区分"
        Me.colZeikubun_Seikyu.MinimumWidth = 6
        Me.colZeikubun_Seikyu.Name = "colZeikubun_Seikyu"
        Me.colZeikubun_Seikyu.Width = 80
        '
        'colZeiritsu_Seikyu
        '
        Me.colZeiritsu_Seikyu.HeaderText = "税率"
        Me.colZeiritsu_Seikyu.MinimumWidth = 6
        Me.colZeiritsu_Seikyu.Name = "colZeiritsu_Seikyu"
        Me.colZeiritsu_Seikyu.Width = 80
        '
        'colZeigaku_Seikyu
        '
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle28.Format = "#,0"
        DataGridViewCellStyle28.NullValue = Nothing
        Me.colZeigaku_Seikyu.DefaultCellStyle = DataGridViewCellStyle28
        Me.colZeigaku_Seikyu.HeaderText = "税額"
        Me.colZeigaku_Seikyu.MaxInputLength = 9
        Me.colZeigaku_Seikyu.MinimumWidth = 6
        Me.colZeigaku_Seikyu.Name = "colZeigaku_Seikyu"
        Me.colZeigaku_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeigaku_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Seikyu.Width = 125
        '
        'colNyukinkubun_Seikyu
        '
        Me.colNyukinkubun_Seikyu.HeaderText = "入金区分"
        Me.colNyukinkubun_Seikyu.MinimumWidth = 6
        Me.colNyukinkubun_Seikyu.Name = "colNyukinkubun_Seikyu"
        Me.colNyukinkubun_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukinkubun_Seikyu.Width = 80
        '
        'colSeikyusaki_Seikyu
        '
        Me.colSeikyusaki_Seikyu.HeaderText = "請求先"
        Me.colSeikyusaki_Seikyu.MaxInputLength = 9
        Me.colSeikyusaki_Seikyu.MinimumWidth = 6
        Me.colSeikyusaki_Seikyu.Name = "colSeikyusaki_Seikyu"
        Me.colSeikyusaki_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSeikyusaki_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusaki_Seikyu.Width = 125
        '
        'colKeiyaku_Seikyu
        '
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.NullValue = "🔍"
        Me.colKeiyaku_Seikyu.DefaultCellStyle = DataGridViewCellStyle29
        Me.colKeiyaku_Seikyu.HeaderText = ""
        Me.colKeiyaku_Seikyu.MinimumWidth = 6
        Me.colKeiyaku_Seikyu.Name = "colKeiyaku_Seikyu"
        Me.colKeiyaku_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeiyaku_Seikyu.Text = "🔍"
        Me.colKeiyaku_Seikyu.UseColumnTextForButtonValue = True
        Me.colKeiyaku_Seikyu.Width = 30
        '
        'colSeikyusakimei_Seikyu
        '
        Me.colSeikyusakimei_Seikyu.HeaderText = "請求先名"
        Me.colSeikyusakimei_Seikyu.MinimumWidth = 6
        Me.colSeikyusakimei_Seikyu.Name = "colSeikyusakimei_Seikyu"
        Me.colSeikyusakimei_Seikyu.ReadOnly = True
        Me.colSeikyusakimei_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSeikyusakimei_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusakimei_Seikyu.Width = 120
        '
        'Label24
        '
        Me.Label24.AutoSize = True
        Me.Label24.Location = New System.Drawing.Point(7, 29)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(68, 18)
        Me.Label24.TabIndex = 112
        Me.Label24.Text = "契約者請求"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.SeaGreen
        Me.Label23.ForeColor = System.Drawing.Color.White
        Me.Label23.Location = New System.Drawing.Point(5, 5)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(1070, 22)
        Me.Label23.TabIndex = 111
        Me.Label23.Text = "請求明細"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvYanushi
        '
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle30.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle30.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle30.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle30.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle30.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle30.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvYanushi.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle30
        Me.dgvYanushi.ColumnHeadersHeight = 29
        Me.dgvYanushi.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvYanushi.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Yanushi, Me.colSeikyugaku_Yanushi, Me.colZeikubun_Yanushi, Me.colZeiritsu_Yanushi, Me.colZeigaku_Yanushi, Me.colNyukinkubun_Yanushi, Me.colSeikyusaki_Yanushi, Me.colKeiyaku_Yanushi, Me.colSeikyusakimei_Yanushi})
        Me.dgvYanushi.EnableHeadersVisualStyles = False
        Me.dgvYanushi.Location = New System.Drawing.Point(18, 283)
        Me.dgvYanushi.Name = "dgvYanushi"
        Me.dgvYanushi.RowHeadersWidth = 30
        Me.dgvYanushi.RowTemplate.Height = 25
        Me.dgvYanushi.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvYanushi.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvYanushi.Size = New System.Drawing.Size(1057, 106)
        Me.dgvYanushi.TabIndex = 115
        Me.dgvYanushi.TabStop = False
        '
        'colNyukin_Yanushi
        '
        Me.colNyukin_Yanushi.DropDownWidth = 170
        Me.colNyukin_Yanushi.HeaderText = "入金項目"
        Me.colNyukin_Yanushi.MinimumWidth = 6
        Me.colNyukin_Yanushi.Name = "colNyukin_Yanushi"
        Me.colNyukin_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukin_Yanushi.Width = 125
        '
        'colSeikyugaku_Yanushi
        '
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "#,0"
        DataGridViewCellStyle31.NullValue = Nothing
        Me.colSeikyugaku_Yanushi.DefaultCellStyle = DataGridViewCellStyle31
        Me.colSeikyugaku_Yanushi.HeaderText = "請求額"
        Me.colSeikyugaku_Yanushi.MaxInputLength = 9
        Me.colSeikyugaku_Yanushi.MinimumWidth = 6
        Me.colSeikyugaku_Yanushi.Name = "colSeikyugaku_Yanushi"
        Me.colSeikyugaku_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeikyugaku_Yanushi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyugaku_Yanushi.Width = 125
        '
        'colZeikubun_Yanushi
        '
        Me.colZeikubun_Yanushi.HeaderText = "税区分"
        Me.colZeikubun_Yanushi.MinimumWidth = 6
        Me.colZeikubun_Yanushi.Name = "colZeikubun_Yanushi"
        Me.colZeikubun_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeikubun_Yanushi.Width = 80
        '
        'colZeiritsu_Yanushi
        '
        Me.colZeiritsu_Yanushi.HeaderText = "税率"
        Me.colZeiritsu_Yanushi.MinimumWidth = 6
        Me.colZeiritsu_Yanushi.Name = "colZeiritsu_Yanushi"
        Me.colZeiritsu_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colZeiritsu_Yanushi.Width = 80
        '
        'colZeigaku_Yanushi
        '
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "#,0"
        DataGridViewCellStyle32.NullValue = Nothing
        Me.colZeigaku_Yanushi.DefaultCellStyle = DataGridViewCellStyle32
        Me.colZeigaku_Yanushi.HeaderText = "税額"
        Me.colZeigaku_Yanushi.MaxInputLength = 9
        Me.colZeigaku_Yanushi.MinimumWidth = 6
        Me.colZeigaku_Yanushi.Name = "colZeigaku_Yanushi"
        Me.colZeigaku_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZeigaku_Yanushi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Yanushi.Width = 125
        '
        'colNyukinkubun_Yanushi
        '
        Me.colNyukinkubun_Yanushi.HeaderText = "入金区分"
        Me.colNyukinkubun_Yanushi.MinimumWidth = 6
        Me.colNyukinkubun_Yanushi.Name = "colNyukinkubun_Yanushi"
        Me.colNyukinkubun_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colNyukinkubun_Yanushi.Width = 80
        '
        'colSeikyusaki_Yanushi
        '
        Me.colSeikyusaki_Yanushi.HeaderText = "請求先"
        Me.colSeikyusaki_Yanushi.MaxInputLength = 9
        Me.colSeikyusaki_Yanushi.MinimumWidth = 6
        Me.colSeikyusaki_Yanushi.Name = "colSeikyusaki_Yanushi"
        Me.colSeikyusaki_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSeikyusaki_Yanushi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusaki_Yanushi.Width = 125
        '
        'colKeiyaku_Yanushi
        '
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle33.NullValue = "🔍"
        Me.colKeiyaku_Yanushi.DefaultCellStyle = DataGridViewCellStyle33
        Me.colKeiyaku_Yanushi.HeaderText = ""
        Me.colKeiyaku_Yanushi.MinimumWidth = 6
        Me.colKeiyaku_Yanushi.Name = "colKeiyaku_Yanushi"
        Me.colKeiyaku_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKeiyaku_Yanushi.Text = "🔍"
        Me.colKeiyaku_Yanushi.UseColumnTextForButtonValue = True
        Me.colKeiyaku_Yanushi.Width = 30
        '
        'colSeikyusakimei_Yanushi
        '
        Me.colSeikyusakimei_Yanushi.HeaderText = "請求先名"
        Me.colSeikyusakimei_Yanushi.MinimumWidth = 6
        Me.colSeikyusakimei_Yanushi.Name = "colSeikyusakimei_Yanushi"
        Me.colSeikyusakimei_Yanushi.ReadOnly = True
        Me.colSeikyusakimei_Yanushi.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSeikyusakimei_Yanushi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusakimei_Yanushi.Width = 120
        '
        'tabSeisangoukei
        '
        Me.tabSeisangoukei.Controls.Add(Me.pnlHenkin)
        Me.tabSeisangoukei.Controls.Add(Me.dgvIchiran)
        Me.tabSeisangoukei.Location = New System.Drawing.Point(4, 24)
        Me.tabSeisangoukei.Name = "tabSeisangoukei"
        Me.tabSeisangoukei.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeisangoukei.Size = New System.Drawing.Size(1144, 485)
        Me.tabSeisangoukei.TabIndex = 3
        Me.tabSeisangoukei.Text = "精算合計"
        Me.tabSeisangoukei.UseVisualStyleBackColor = True
        '
        'pnlHenkin
        '
        Me.pnlHenkin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlHenkin.Controls.Add(Me.lblHenkin_Gaku)
        Me.pnlHenkin.Controls.Add(Me.Label8)
        Me.pnlHenkin.Location = New System.Drawing.Point(755, 443)
        Me.pnlHenkin.Name = "pnlHenkin"
        Me.pnlHenkin.Size = New System.Drawing.Size(258, 36)
        Me.pnlHenkin.TabIndex = 156
        '
        'lblHenkin_Gaku
        '
        Me.lblHenkin_Gaku.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblHenkin_Gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHenkin_Gaku.Location = New System.Drawing.Point(131, 4)
        Me.lblHenkin_Gaku.Name = "lblHenkin_Gaku"
        Me.lblHenkin_Gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHenkin_Gaku.Size = New System.Drawing.Size(120, 27)
        Me.lblHenkin_Gaku.TabIndex = 155
        Me.lblHenkin_Gaku.Text = "10,000"
        Me.lblHenkin_Gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.SandyBrown
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(13, 4)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(119, 27)
        Me.Label8.TabIndex = 132
        Me.Label8.Text = "返　金"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'dgvIchiran
        '
        Me.dgvIchiran.AllowUserToAddRows = False
        Me.dgvIchiran.AllowUserToDeleteRows = False
        Me.dgvIchiran.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvIchiran.ColumnHeaderRowCount = 2
        Me.dgvIchiran.ColumnHeaderRowHeight = 30
        DataGridViewCellStyle34.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle34.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle34.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle34.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle34.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle34.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvIchiran.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle34
        Me.dgvIchiran.ColumnHeadersHeight = 60
        Me.dgvIchiran.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvIchiran.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Class_ichiran, Me.colNyukin_Ichiran, Me.colSeikyugaku_Ichiran, Me.colSeikyuzeigaku_Ichiran, Me.colSeikyuzeikomigaku_Ichiran, Me.colHenkingaku_Ichiran, Me.colHenkinzeigaku_Ichiran, Me.colHenkinzngaku_Ichiran})
        Me.dgvIchiran.EnableHeadersVisualStyles = False
        colHeaderNyukin.BackgroundColor = System.Drawing.Color.Empty
        colHeaderNyukin.Column = 0
        colHeaderNyukin.ColumnSpan = 2
        colHeaderNyukin.ForeColor = System.Drawing.Color.Empty
        colHeaderNyukin.Row = 0
        colHeaderNyukin.RowSpan = 1
        colHeaderNyukin.SortVisible = False
        colHeaderNyukin.Text = "入金項目"
        colHeaderNyukin.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderNyukin.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderSeikyu.BackgroundColor = System.Drawing.Color.Empty
        colHeaderSeikyu.Column = 2
        colHeaderSeikyu.ColumnSpan = 3
        colHeaderSeikyu.ForeColor = System.Drawing.Color.Empty
        colHeaderSeikyu.Row = 0
        colHeaderSeikyu.RowSpan = 1
        colHeaderSeikyu.SortVisible = False
        colHeaderSeikyu.Text = "請求額"
        colHeaderSeikyu.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        colHeaderSeikyu.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderHenkin.BackgroundColor = System.Drawing.Color.Empty
        colHeaderHenkin.Column = 5
        colHeaderHenkin.ColumnSpan = 3
        colHeaderHenkin.ForeColor = System.Drawing.Color.Empty
        colHeaderHenkin.Row = 0
        colHeaderHenkin.RowSpan = 1
        colHeaderHenkin.SortVisible = False
        colHeaderHenkin.Text = "返金"
        colHeaderHenkin.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        colHeaderHenkin.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderSeikyuGaku.BackgroundColor = System.Drawing.Color.Empty
        colHeaderSeikyuGaku.Column = 2
        colHeaderSeikyuGaku.ColumnSpan = 1
        colHeaderSeikyuGaku.ForeColor = System.Drawing.Color.Empty
        colHeaderSeikyuGaku.Row = 1
        colHeaderSeikyuGaku.RowSpan = 1
        colHeaderSeikyuGaku.SortVisible = False
        colHeaderSeikyuGaku.Text = "金額"
        colHeaderSeikyuGaku.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderSeikyuGaku.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderSeikyuZei.BackgroundColor = System.Drawing.Color.Empty
        colHeaderSeikyuZei.Column = 3
        colHeaderSeikyuZei.ColumnSpan = 1
        colHeaderSeikyuZei.ForeColor = System.Drawing.Color.Empty
        colHeaderSeikyuZei.Row = 1
        colHeaderSeikyuZei.RowSpan = 1
        colHeaderSeikyuZei.SortVisible = False
        colHeaderSeikyuZei.Text = "税額"
        colHeaderSeikyuZei.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderSeikyuZei.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderSeikyuZeikomi.BackgroundColor = System.Drawing.Color.Empty
        colHeaderSeikyuZeikomi.Column = 4
        colHeaderSeikyuZeikomi.ColumnSpan = 1
        colHeaderSeikyuZeikomi.ForeColor = System.Drawing.Color.Empty
        colHeaderSeikyuZeikomi.Row = 1
        colHeaderSeikyuZeikomi.RowSpan = 1
        colHeaderSeikyuZeikomi.SortVisible = False
        colHeaderSeikyuZeikomi.Text = "税込み金額"
        colHeaderSeikyuZeikomi.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderSeikyuZeikomi.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderHenkinGaku.BackgroundColor = System.Drawing.Color.Empty
        colHeaderHenkinGaku.Column = 5
        colHeaderHenkinGaku.ColumnSpan = 1
        colHeaderHenkinGaku.ForeColor = System.Drawing.Color.Empty
        colHeaderHenkinGaku.Row = 1
        colHeaderHenkinGaku.RowSpan = 1
        colHeaderHenkinGaku.SortVisible = False
        colHeaderHenkinGaku.Text = "金額"
        colHeaderHenkinGaku.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderHenkinGaku.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderHenkinZei.BackgroundColor = System.Drawing.Color.Empty
        colHeaderHenkinZei.Column = 6
        colHeaderHenkinZei.ColumnSpan = 1
        colHeaderHenkinZei.ForeColor = System.Drawing.Color.Empty
        colHeaderHenkinZei.Row = 1
        colHeaderHenkinZei.RowSpan = 1
        colHeaderHenkinZei.SortVisible = False
        colHeaderHenkinZei.Text = "税額"
        colHeaderHenkinZei.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderHenkinZei.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        colHeaderHenkinZeikomi.BackgroundColor = System.Drawing.Color.Empty
        colHeaderHenkinZeikomi.Column = 7
        colHeaderHenkinZeikomi.ColumnSpan = 1
        colHeaderHenkinZeikomi.ForeColor = System.Drawing.Color.Empty
        colHeaderHenkinZeikomi.Row = 1
        colHeaderHenkinZeikomi.RowSpan = 1
        colHeaderHenkinZeikomi.SortVisible = False
        colHeaderHenkinZeikomi.Text = "税込み金額"
        colHeaderHenkinZeikomi.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        colHeaderHenkinZeikomi.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvIchiran.HeaderCells.Add(colHeaderNyukin)
        Me.dgvIchiran.HeaderCells.Add(colHeaderSeikyu)
        Me.dgvIchiran.HeaderCells.Add(colHeaderHenkin)
        Me.dgvIchiran.HeaderCells.Add(colHeaderSeikyuGaku)
        Me.dgvIchiran.HeaderCells.Add(colHeaderSeikyuZei)
        Me.dgvIchiran.HeaderCells.Add(colHeaderSeikyuZeikomi)
        Me.dgvIchiran.HeaderCells.Add(colHeaderHenkinGaku)
        Me.dgvIchiran.HeaderCells.Add(colHeaderHenkinZei)
        Me.dgvIchiran.HeaderCells.Add(colHeaderHenkinZeikomi)
        Me.dgvIchiran.Location = New System.Drawing.Point(6, 6)
        Me.dgvIchiran.Name = "dgvIchiran"
        Me.dgvIchiran.RowHeadersVisible = False
        Me.dgvIchiran.RowHeadersWidth = 51
        Me.dgvIchiran.RowTemplate.Height = 29
        Me.dgvIchiran.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvIchiran.Size = New System.Drawing.Size(1019, 425)
        Me.dgvIchiran.TabIndex = 131
        Me.dgvIchiran.TabStop = False
        '
        'colNyukin_Class_ichiran
        '
        Me.colNyukin_Class_ichiran.HeaderText = ""
        Me.colNyukin_Class_ichiran.Name = "colNyukin_Class_ichiran"
        Me.colNyukin_Class_ichiran.ReadOnly = True
        Me.colNyukin_Class_ichiran.Width = 125
        '
        'colNyukin_Ichiran
        '
        Me.colNyukin_Ichiran.HeaderText = "入金項目"
        Me.colNyukin_Ichiran.MinimumWidth = 6
        Me.colNyukin_Ichiran.Name = "colNyukin_Ichiran"
        Me.colNyukin_Ichiran.ReadOnly = True
        Me.colNyukin_Ichiran.Width = 125
        '
        'colSeikyugaku_Ichiran
        '
        DataGridViewCellStyle35.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle35.Format = "N0"
        DataGridViewCellStyle35.NullValue = Nothing
        Me.colSeikyugaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle35
        Me.colSeikyugaku_Ichiran.HeaderText = "金額"
        Me.colSeikyugaku_Ichiran.MinimumWidth = 6
        Me.colSeikyugaku_Ichiran.Name = "colSeikyugaku_Ichiran"
        Me.colSeikyugaku_Ichiran.ReadOnly = True
        Me.colSeikyugaku_Ichiran.Width = 125
        '
        'colSeikyuzeigaku_Ichiran
        '
        DataGridViewCellStyle36.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle36.Format = "N0"
        Me.colSeikyuzeigaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle36
        Me.colSeikyuzeigaku_Ichiran.HeaderText = "税額"
        Me.colSeikyuzeigaku_Ichiran.MinimumWidth = 6
        Me.colSeikyuzeigaku_Ichiran.Name = "colSeikyuzeigaku_Ichiran"
        Me.colSeikyuzeigaku_Ichiran.ReadOnly = True
        Me.colSeikyuzeigaku_Ichiran.Width = 125
        '
        'colSeikyuzeikomigaku_Ichiran
        '
        DataGridViewCellStyle37.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle37.Format = "N0"
        Me.colSeikyuzeikomigaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle37
        Me.colSeikyuzeikomigaku_Ichiran.HeaderText = "税込み金額"
        Me.colSeikyuzeikomigaku_Ichiran.MinimumWidth = 6
        Me.colSeikyuzeikomigaku_Ichiran.Name = "colSeikyuzeikomigaku_Ichiran"
        Me.colSeikyuzeikomigaku_Ichiran.ReadOnly = True
        Me.colSeikyuzeikomigaku_Ichiran.Width = 125
        '
        'colHenkingaku_Ichiran
        '
        DataGridViewCellStyle38.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle38.Format = "N0"
        Me.colHenkingaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle38
        Me.colHenkingaku_Ichiran.HeaderText = "金額"
        Me.colHenkingaku_Ichiran.MinimumWidth = 6
        Me.colHenkingaku_Ichiran.Name = "colHenkingaku_Ichiran"
        Me.colHenkingaku_Ichiran.ReadOnly = True
        Me.colHenkingaku_Ichiran.Width = 125
        '
        'colHenkinzeigaku_Ichiran
        '
        DataGridViewCellStyle39.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle39.Format = "N0"
        Me.colHenkinzeigaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle39
        Me.colHenkinzeigaku_Ichiran.HeaderText = "税額"
        Me.colHenkinzeigaku_Ichiran.MinimumWidth = 6
        Me.colHenkinzeigaku_Ichiran.Name = "colHenkinzeigaku_Ichiran"
        Me.colHenkinzeigaku_Ichiran.ReadOnly = True
        Me.colHenkinzeigaku_Ichiran.Width = 125
        '
        'colHenkinzngaku_Ichiran
        '
        DataGridViewCellStyle40.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle40.Format = "N0"
        Me.colHenkinzngaku_Ichiran.DefaultCellStyle = DataGridViewCellStyle40
        Me.colHenkinzngaku_Ichiran.HeaderText = "税込み金額"
        Me.colHenkinzngaku_Ichiran.MinimumWidth = 6
        Me.colHenkinzngaku_Ichiran.Name = "colHenkinzngaku_Ichiran"
        Me.colHenkinzngaku_Ichiran.ReadOnly = True
        Me.colHenkinzngaku_Ichiran.Width = 125
        '
        'tabSokin
        '
        Me.tabSokin.Controls.Add(Me.dgvKaiyakuhi_koujo)
        Me.tabSokin.Controls.Add(Me.dgvKaiyakuhi_sokin)
        Me.tabSokin.Controls.Add(Me.dgvKaiyakutsuki_koujo)
        Me.tabSokin.Controls.Add(Me.dgvKaiyakutsuki_sokin)
        Me.tabSokin.Controls.Add(Me.Label29)
        Me.tabSokin.Controls.Add(Me.Label28)
        Me.tabSokin.Location = New System.Drawing.Point(4, 27)
        Me.tabSokin.Name = "tabSokin"
        Me.tabSokin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSokin.Size = New System.Drawing.Size(1162, 526)
        Me.tabSokin.TabIndex = 2
        Me.tabSokin.Text = "送金ルール"
        Me.tabSokin.UseVisualStyleBackColor = True
        '
        'dgvKaiyakuhi_koujo
        '
        DataGridViewCellStyle41.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle41.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle41.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle41.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle41.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle41.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle41.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakuhi_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle41
        Me.dgvKaiyakuhi_koujo.ColumnHeadersHeight = 29
        Me.dgvKaiyakuhi_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakuhi_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKozyo_Kaiyakuhi_koujo, Me.colKozyogaku_Kaiyakuhi_koujo, Me.colZeikubun_Kaiyakuhi_koujo, Me.colZeiritsu_Kaiyakuhi_koujo, Me.colZeigaku_Kaiyakuhi_koujo})
        Me.dgvKaiyakuhi_koujo.EnableHeadersVisualStyles = False
        Me.dgvKaiyakuhi_koujo.Location = New System.Drawing.Point(495, 238)
        Me.dgvKaiyakuhi_koujo.Name = "dgvKaiyakuhi_koujo"
        Me.dgvKaiyakuhi_koujo.RowHeadersWidth = 30
        Me.dgvKaiyakuhi_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakuhi_koujo.RowTemplate.Height = 25
        Me.dgvKaiyakuhi_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakuhi_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakuhi_koujo.Size = New System.Drawing.Size(603, 180)
        Me.dgvKaiyakuhi_koujo.TabIndex = 114
        Me.dgvKaiyakuhi_koujo.TabStop = False
        '
        'colKozyo_Kaiyakuhi_koujo
        '
        Me.colKozyo_Kaiyakuhi_koujo.DropDownWidth = 150
        Me.colKozyo_Kaiyakuhi_koujo.HeaderText = "控除項目"
        Me.colKozyo_Kaiyakuhi_koujo.MinimumWidth = 6
        Me.colKozyo_Kaiyakuhi_koujo.Name = "colKozyo_Kaiyakuhi_koujo"
        Me.colKozyo_Kaiyakuhi_koujo.Width = 125
        '
        'colKozyogaku_Kaiyakuhi_koujo
        '
        DataGridViewCellStyle42.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle42.Format = "#,0"
        Me.colKozyogaku_Kaiyakuhi_koujo.DefaultCellStyle = DataGridViewCellStyle42
        Me.colKozyogaku_Kaiyakuhi_koujo.HeaderText = "控除額"
        Me.colKozyogaku_Kaiyakuhi_koujo.MaxInputLength = 9
        Me.colKozyogaku_Kaiyakuhi_koujo.MinimumWidth = 6
        Me.colKozyogaku_Kaiyakuhi_koujo.Name = "colKozyogaku_Kaiyakuhi_koujo"
        Me.colKozyogaku_Kaiyakuhi_koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKozyogaku_Kaiyakuhi_koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKozyogaku_Kaiyakuhi_koujo.Width = 125
        '
        'colZeikubun_Kaiyakuhi_koujo
        '
        Me.colZeikubun_Kaiyakuhi_koujo.HeaderText = "税区分"
        Me.colZeikubun_Kaiyakuhi_koujo.MinimumWidth = 6
        Me.colZeikubun_Kaiyakuhi_koujo.Name = "colZeikubun_Kaiyakuhi_koujo"
        Me.colZeikubun_Kaiyakuhi_koujo.Width = 80
        '
        'colZeiritsu_Kaiyakuhi_koujo
        '
        Me.colZeiritsu_Kaiyakuhi_koujo.HeaderText = "税率"
        Me.colZeiritsu_Kaiyakuhi_koujo.MinimumWidth = 6
        Me.colZeiritsu_Kaiyakuhi_koujo.Name = "colZeiritsu_Kaiyakuhi_koujo"
        Me.colZeiritsu_Kaiyakuhi_koujo.Width = 80
        '
        'colZeigaku_Kaiyakuhi_koujo
        '
        DataGridViewCellStyle43.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle43.Format = "#,0"
        Me.colZeigaku_Kaiyakuhi_koujo.DefaultCellStyle = DataGridViewCellStyle43
        Me.colZeigaku_Kaiyakuhi_koujo.HeaderText = "税額"
        Me.colZeigaku_Kaiyakuhi_koujo.MaxInputLength = 9
        Me.colZeigaku_Kaiyakuhi_koujo.MinimumWidth = 6
        Me.colZeigaku_Kaiyakuhi_koujo.Name = "colZeigaku_Kaiyakuhi_koujo"
        Me.colZeigaku_Kaiyakuhi_koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZeigaku_Kaiyakuhi_koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Kaiyakuhi_koujo.Width = 125
        '
        'dgvKaiyakuhi_sokin
        '
        Me.dgvKaiyakuhi_sokin.AllowUserToResizeRows = False
        DataGridViewCellStyle44.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle44.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle44.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle44.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle44.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle44.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle44.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakuhi_sokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle44
        Me.dgvKaiyakuhi_sokin.ColumnHeadersHeight = 29
        Me.dgvKaiyakuhi_sokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakuhi_sokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Kaiyakuhi_sokin, Me.colSokin_Kaiyakuhi_sokin, Me.colTesuryo_Kaiyakuhi_sokin, Me.colTaino_Kaiyakuhi_sokin})
        Me.dgvKaiyakuhi_sokin.EnableHeadersVisualStyles = False
        Me.dgvKaiyakuhi_sokin.Location = New System.Drawing.Point(30, 238)
        Me.dgvKaiyakuhi_sokin.Name = "dgvKaiyakuhi_sokin"
        Me.dgvKaiyakuhi_sokin.RowHeadersWidth = 30
        Me.dgvKaiyakuhi_sokin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakuhi_sokin.RowTemplate.Height = 25
        Me.dgvKaiyakuhi_sokin.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakuhi_sokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakuhi_sokin.Size = New System.Drawing.Size(450, 180)
        Me.dgvKaiyakuhi_sokin.TabIndex = 113
        Me.dgvKaiyakuhi_sokin.TabStop = False
        '
        'colNyukin_Kaiyakuhi_sokin
        '
        Me.colNyukin_Kaiyakuhi_sokin.DropDownWidth = 150
        Me.colNyukin_Kaiyakuhi_sokin.HeaderText = "入金項目"
        Me.colNyukin_Kaiyakuhi_sokin.MinimumWidth = 6
        Me.colNyukin_Kaiyakuhi_sokin.Name = "colNyukin_Kaiyakuhi_sokin"
        Me.colNyukin_Kaiyakuhi_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNyukin_Kaiyakuhi_sokin.Width = 125
        '
        'colSokin_Kaiyakuhi_sokin
        '
        DataGridViewCellStyle45.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle45.NullValue = Nothing
        Me.colSokin_Kaiyakuhi_sokin.DefaultCellStyle = DataGridViewCellStyle45
        Me.colSokin_Kaiyakuhi_sokin.HeaderText = "送金率(％)"
        Me.colSokin_Kaiyakuhi_sokin.MaxInputLength = 6
        Me.colSokin_Kaiyakuhi_sokin.MinimumWidth = 6
        Me.colSokin_Kaiyakuhi_sokin.Name = "colSokin_Kaiyakuhi_sokin"
        Me.colSokin_Kaiyakuhi_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSokin_Kaiyakuhi_sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSokin_Kaiyakuhi_sokin.Width = 80
        '
        'colTesuryo_Kaiyakuhi_sokin
        '
        DataGridViewCellStyle46.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colTesuryo_Kaiyakuhi_sokin.DefaultCellStyle = DataGridViewCellStyle46
        Me.colTesuryo_Kaiyakuhi_sokin.HeaderText = "手数料(％)"
        Me.colTesuryo_Kaiyakuhi_sokin.MaxInputLength = 6
        Me.colTesuryo_Kaiyakuhi_sokin.MinimumWidth = 6
        Me.colTesuryo_Kaiyakuhi_sokin.Name = "colTesuryo_Kaiyakuhi_sokin"
        Me.colTesuryo_Kaiyakuhi_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTesuryo_Kaiyakuhi_sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTesuryo_Kaiyakuhi_sokin.Width = 80
        '
        'colTaino_Kaiyakuhi_sokin
        '
        Me.colTaino_Kaiyakuhi_sokin.HeaderText = "滞納保障"
        Me.colTaino_Kaiyakuhi_sokin.MinimumWidth = 6
        Me.colTaino_Kaiyakuhi_sokin.Name = "colTaino_Kaiyakuhi_sokin"
        Me.colTaino_Kaiyakuhi_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTaino_Kaiyakuhi_sokin.Width = 90
        '
        'dgvKaiyakutsuki_koujo
        '
        DataGridViewCellStyle47.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle47.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle47.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle47.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle47.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle47.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle47.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakutsuki_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle47
        Me.dgvKaiyakutsuki_koujo.ColumnHeadersHeight = 29
        Me.dgvKaiyakutsuki_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakutsuki_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKozyo_Kaiyakutsuki_koujo, Me.colKozyogaku_Kaiyakutsuki_koujo, Me.colZeikubun_Kaiyakutsuki_koujo, Me.colZeiritsu_Kaiyakutsuki_koujo, Me.colZeigaku_Kaiyakutsuki_koujo})
        Me.dgvKaiyakutsuki_koujo.EnableHeadersVisualStyles = False
        Me.dgvKaiyakutsuki_koujo.Location = New System.Drawing.Point(495, 30)
        Me.dgvKaiyakutsuki_koujo.Name = "dgvKaiyakutsuki_koujo"
        Me.dgvKaiyakutsuki_koujo.RowHeadersWidth = 30
        Me.dgvKaiyakutsuki_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakutsuki_koujo.RowTemplate.Height = 25
        Me.dgvKaiyakutsuki_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakutsuki_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakutsuki_koujo.Size = New System.Drawing.Size(603, 180)
        Me.dgvKaiyakutsuki_koujo.TabIndex = 112
        Me.dgvKaiyakutsuki_koujo.TabStop = False
        '
        'colKozyo_Kaiyakutsuki_koujo
        '
        Me.colKozyo_Kaiyakutsuki_koujo.DropDownWidth = 150
        Me.colKozyo_Kaiyakutsuki_koujo.HeaderText = "控除項目"
        Me.colKozyo_Kaiyakutsuki_koujo.MinimumWidth = 6
        Me.colKozyo_Kaiyakutsuki_koujo.Name = "colKozyo_Kaiyakutsuki_koujo"
        Me.colKozyo_Kaiyakutsuki_koujo.Width = 125
        '
        'colKozyogaku_Kaiyakutsuki_koujo
        '
        DataGridViewCellStyle48.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle48.Format = "#,0"
        DataGridViewCellStyle48.NullValue = Nothing
        Me.colKozyogaku_Kaiyakutsuki_koujo.DefaultCellStyle = DataGridViewCellStyle48
        Me.colKozyogaku_Kaiyakutsuki_koujo.HeaderText = "控除額"
        Me.colKozyogaku_Kaiyakutsuki_koujo.MaxInputLength = 9
        Me.colKozyogaku_Kaiyakutsuki_koujo.MinimumWidth = 6
        Me.colKozyogaku_Kaiyakutsuki_koujo.Name = "colKozyogaku_Kaiyakutsuki_koujo"
        Me.colKozyogaku_Kaiyakutsuki_koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKozyogaku_Kaiyakutsuki_koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKozyogaku_Kaiyakutsuki_koujo.Width = 125
        '
        'colZeikubun_Kaiyakutsuki_koujo
        '
        Me.colZeikubun_Kaiyakutsuki_koujo.HeaderText = "税区分"
        Me.colZeikubun_Kaiyakutsuki_koujo.MinimumWidth = 6
        Me.colZeikubun_Kaiyakutsuki_koujo.Name = "colZeikubun_Kaiyakutsuki_koujo"
        Me.colZeikubun_Kaiyakutsuki_koujo.Width = 80
        '
        'colZeiritsu_Kaiyakutsuki_koujo
        '
        Me.colZeiritsu_Kaiyakutsuki_koujo.HeaderText = "税率"
        Me.colZeiritsu_Kaiyakutsuki_koujo.MinimumWidth = 6
        Me.colZeiritsu_Kaiyakutsuki_koujo.Name = "colZeiritsu_Kaiyakutsuki_koujo"
        Me.colZeiritsu_Kaiyakutsuki_koujo.Width = 80
        '
        'colZeigaku_Kaiyakutsuki_koujo
        '
        DataGridViewCellStyle49.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle49.Format = "#,0"
        DataGridViewCellStyle49.NullValue = Nothing
        Me.colZeigaku_Kaiyakutsuki_koujo.DefaultCellStyle = DataGridViewCellStyle49
        Me.colZeigaku_Kaiyakutsuki_koujo.HeaderText = "税額"
        Me.colZeigaku_Kaiyakutsuki_koujo.MaxInputLength = 9
        Me.colZeigaku_Kaiyakutsuki_koujo.MinimumWidth = 6
        Me.colZeigaku_Kaiyakutsuki_koujo.Name = "colZeigaku_Kaiyakutsuki_koujo"
        Me.colZeigaku_Kaiyakutsuki_koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colZeigaku_Kaiyakutsuki_koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku_Kaiyakutsuki_koujo.Width = 125
        '
        'dgvKaiyakutsuki_sokin
        '
        Me.dgvKaiyakutsuki_sokin.AllowUserToResizeRows = False
        DataGridViewCellStyle50.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle50.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle50.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle50.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle50.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle50.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle50.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyakutsuki_sokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle50
        Me.dgvKaiyakutsuki_sokin.ColumnHeadersHeight = 29
        Me.dgvKaiyakutsuki_sokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKaiyakutsuki_sokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNyukin_Kaiyakutsuki_sokin, Me.colSokin_Kaiyakutsuki_sokin, Me.colTesuryo_Kaiyakutsuki_sokin, Me.colTaino_Kaiyakutsuki_sokin})
        Me.dgvKaiyakutsuki_sokin.EnableHeadersVisualStyles = False
        Me.dgvKaiyakutsuki_sokin.Location = New System.Drawing.Point(30, 30)
        Me.dgvKaiyakutsuki_sokin.Name = "dgvKaiyakutsuki_sokin"
        Me.dgvKaiyakutsuki_sokin.RowHeadersWidth = 30
        Me.dgvKaiyakutsuki_sokin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKaiyakutsuki_sokin.RowTemplate.Height = 25
        Me.dgvKaiyakutsuki_sokin.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKaiyakutsuki_sokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyakutsuki_sokin.Size = New System.Drawing.Size(450, 180)
        Me.dgvKaiyakutsuki_sokin.TabIndex = 110
        Me.dgvKaiyakutsuki_sokin.TabStop = False
        '
        'colNyukin_Kaiyakutsuki_sokin
        '
        Me.colNyukin_Kaiyakutsuki_sokin.DropDownWidth = 170
        Me.colNyukin_Kaiyakutsuki_sokin.HeaderText = "入金項目"
        Me.colNyukin_Kaiyakutsuki_sokin.MinimumWidth = 6
        Me.colNyukin_Kaiyakutsuki_sokin.Name = "colNyukin_Kaiyakutsuki_sokin"
        Me.colNyukin_Kaiyakutsuki_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colNyukin_Kaiyakutsuki_sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colNyukin_Kaiyakutsuki_sokin.Width = 125
        '
        'colSokin_Kaiyakutsuki_sokin
        '
        DataGridViewCellStyle51.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle51.NullValue = Nothing
        Me.colSokin_Kaiyakutsuki_sokin.DefaultCellStyle = DataGridViewCellStyle51
        Me.colSokin_Kaiyakutsuki_sokin.HeaderText = "送金率(％)"
        Me.colSokin_Kaiyakutsuki_sokin.MaxInputLength = 6
        Me.colSokin_Kaiyakutsuki_sokin.MinimumWidth = 6
        Me.colSokin_Kaiyakutsuki_sokin.Name = "colSokin_Kaiyakutsuki_sokin"
        Me.colSokin_Kaiyakutsuki_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSokin_Kaiyakutsuki_sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSokin_Kaiyakutsuki_sokin.Width = 80
        '
        'colTesuryo_Kaiyakutsuki_sokin
        '
        DataGridViewCellStyle52.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle52.NullValue = Nothing
        Me.colTesuryo_Kaiyakutsuki_sokin.DefaultCellStyle = DataGridViewCellStyle52
        Me.colTesuryo_Kaiyakutsuki_sokin.HeaderText = "手数料(％)"
        Me.colTesuryo_Kaiyakutsuki_sokin.MaxInputLength = 6
        Me.colTesuryo_Kaiyakutsuki_sokin.MinimumWidth = 6
        Me.colTesuryo_Kaiyakutsuki_sokin.Name = "colTesuryo_Kaiyakutsuki_sokin"
        Me.colTesuryo_Kaiyakutsuki_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTesuryo_Kaiyakutsuki_sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colTesuryo_Kaiyakutsuki_sokin.Width = 80
        '
        'colTaino_Kaiyakutsuki_sokin
        '
        Me.colTaino_Kaiyakutsuki_sokin.HeaderText = "滞納保障"
        Me.colTaino_Kaiyakutsuki_sokin.MinimumWidth = 6
        Me.colTaino_Kaiyakutsuki_sokin.Name = "colTaino_Kaiyakutsuki_sokin"
        Me.colTaino_Kaiyakutsuki_sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTaino_Kaiyakutsuki_sokin.Width = 90
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.SeaGreen
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(5, 213)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(1093, 22)
        Me.Label29.TabIndex = 109
        Me.Label29.Text = "解約費"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label28
        '
        Me.Label28.BackColor = System.Drawing.Color.SeaGreen
        Me.Label28.ForeColor = System.Drawing.Color.White
        Me.Label28.Location = New System.Drawing.Point(5, 5)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(1093, 22)
        Me.Label28.TabIndex = 108
        Me.Label28.Text = "解約月"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUpdateTime.Location = New System.Drawing.Point(249, 3)
        Me.txtUpdateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.Size = New System.Drawing.Size(225, 25)
        Me.txtUpdateTime.TabIndex = 42
        Me.txtUpdateTime.Visible = False
        '
        'txtKeiyaku_id
        '
        Me.txtKeiyaku_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeiyaku_id.Location = New System.Drawing.Point(96, 3)
        Me.txtKeiyaku_id.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKeiyaku_id.MaxLength = 9
        Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
        Me.txtKeiyaku_id.Size = New System.Drawing.Size(150, 25)
        Me.txtKeiyaku_id.TabIndex = 41
        Me.txtKeiyaku_id.Visible = False
        '
        'txtRoom_id
        '
        Me.txtRoom_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRoom_id.Location = New System.Drawing.Point(526, 59)
        Me.txtRoom_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRoom_id.Name = "txtRoom_id"
        Me.txtRoom_id.Size = New System.Drawing.Size(150, 25)
        Me.txtRoom_id.TabIndex = 44
        Me.txtRoom_id.Visible = False
        '
        'txtBukken_id
        '
        Me.txtBukken_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBukken_id.Location = New System.Drawing.Point(526, 31)
        Me.txtBukken_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.Size = New System.Drawing.Size(150, 25)
        Me.txtBukken_id.TabIndex = 43
        Me.txtBukken_id.Visible = False
        '
        'txtGyomu_kikan_from
        '
        Me.txtGyomu_kikan_from.CustomFormat = "yyyy/MM/dd"
        Me.txtGyomu_kikan_from.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtGyomu_kikan_from.Location = New System.Drawing.Point(477, 3)
        Me.txtGyomu_kikan_from.Name = "txtGyomu_kikan_from"
        Me.txtGyomu_kikan_from.Size = New System.Drawing.Size(186, 27)
        Me.txtGyomu_kikan_from.TabIndex = 45
        Me.txtGyomu_kikan_from.Value = Nothing
        Me.txtGyomu_kikan_from.Visible = False
        '
        'txtOwn_id
        '
        Me.txtOwn_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtOwn_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOwn_id.Location = New System.Drawing.Point(666, 4)
        Me.txtOwn_id.Margin = New System.Windows.Forms.Padding(0)
        Me.txtOwn_id.MaxLength = 9
        Me.txtOwn_id.Name = "txtOwn_id"
        Me.txtOwn_id.Size = New System.Drawing.Size(150, 25)
        Me.txtOwn_id.TabIndex = 46
        Me.txtOwn_id.Visible = False
        '
        'txtKy_seq
        '
        Me.txtKy_seq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKy_seq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKy_seq.Location = New System.Drawing.Point(816, 3)
        Me.txtKy_seq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKy_seq.MaxLength = 9
        Me.txtKy_seq.Name = "txtKy_seq"
        Me.txtKy_seq.Size = New System.Drawing.Size(89, 25)
        Me.txtKy_seq.TabIndex = 47
        Me.txtKy_seq.Visible = False
        '
        'frmKaiyakuEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1203, 702)
        Me.Controls.Add(Me.txtKy_seq)
        Me.Controls.Add(Me.txtOwn_id)
        Me.Controls.Add(Me.txtGyomu_kikan_from)
        Me.Controls.Add(Me.txtRoom_id)
        Me.Controls.Add(Me.txtBukken_id)
        Me.Controls.Add(Me.txtUpdateTime)
        Me.Controls.Add(Me.txtKeiyaku_id)
        Me.Controls.Add(Me.tabInfo)
        Me.Controls.Add(Me.lblKys_mei)
        Me.Controls.Add(Me.lblBukken_mei)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKys_id)
        Me.Controls.Add(Me.txtRoom_no)
        Me.Controls.Add(Me.txtBukken_no)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKaiyakuEnt"
        Me.Text = "解約登録"
        Me.tabInfo.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.tabSeisan.ResumeLayout(False)
        Me.tabSeisan_detail.ResumeLayout(False)
        Me.tabSeisankeiyakusha.ResumeLayout(False)
        Me.tabKeiyakutsuki.ResumeLayout(False)
        Me.tabNyukin.ResumeLayout(False)
        CType(Me.dgvKaiyakuhi, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvAzukari, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKaiyakutsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabMinyukin.ResumeLayout(False)
        CType(Me.dgvKazyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMishu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSeisanyanushi.ResumeLayout(False)
        CType(Me.dgvAzukarihosho, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKaiyaku.ResumeLayout(False)
        Me.tabKaiyaku.PerformLayout()
        Me.gbSeisan.ResumeLayout(False)
        Me.gbSeisan.PerformLayout()
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvYanushi, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSeisangoukei.ResumeLayout(False)
        Me.pnlHenkin.ResumeLayout(False)
        CType(Me.dgvIchiran, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSokin.ResumeLayout(False)
        CType(Me.dgvKaiyakuhi_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKaiyakuhi_sokin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKaiyakutsuki_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKaiyakutsuki_sokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
