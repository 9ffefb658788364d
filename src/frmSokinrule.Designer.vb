Partial Class frmSokinrule
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtRoom_id = New System.Windows.Forms.TextBox()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.lblBukken_mei = New System.Windows.Forms.Label()
        Me.txtRoom_no = New System.Windows.Forms.TextBox()
        Me.txtBukken_no = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label0 = New System.Windows.Forms.Label()
        Me.tabSokin1 = New System.Windows.Forms.TabControl()
        Me.tabKihon = New System.Windows.Forms.TabPage()
        Me.LabelShuryoDate = New System.Windows.Forms.Label()
        Me.dtpShuryoDate = New REMS.NullableDateTimePicker2()
        Me.cmbNyukinhi = New System.Windows.Forms.ComboBox()
        Me.cmbNyukintsuki = New System.Windows.Forms.ComboBox()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmbSokinhi = New System.Windows.Forms.ComboBox()
        Me.cmbSokintsuki = New System.Windows.Forms.ComboBox()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.Label65 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblSokinhi = New System.Windows.Forms.Label()
        Me.lblSokintsuki = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblNyukinhi = New System.Windows.Forms.Label()
        Me.lblNyukintsuki = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dtpKaishiDate = New System.Windows.Forms.DateTimePicker()
        Me.Label73 = New System.Windows.Forms.Label()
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
        Me.lblKoza = New System.Windows.Forms.Label()
        Me.btnYanushi = New System.Windows.Forms.Button()
        Me.lblYanushi = New System.Windows.Forms.Label()
        Me.txtSokin = New System.Windows.Forms.TextBox()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.cmbSokin = New System.Windows.Forms.ComboBox()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.tabRule = New System.Windows.Forms.TabPage()
        Me.dgvKoshin_koujo = New REMS.CustomDataGridView()
        Me.cmbKoshin_Kozyo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Kozyo_Kozyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKoshin_Kozyo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKoshin_Kozyo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Kozyo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKoshin = New REMS.CustomDataGridView()
        Me.cmbKoshin_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKoshin_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKoshin_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label76 = New System.Windows.Forms.Label()
        Me.dgvKeiyaku_koujo = New REMS.CustomDataGridView()
        Me.cmbKeiyaku_Kozyo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Kozyo_Kozyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKeiyaku_Kozyo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyaku_Kozyo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Kozyo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKeiyaku = New REMS.CustomDataGridView()
        Me.cmbKeiyaku_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKeiyaku_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKeiyaku_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.dgvMaitsuki_koujo = New REMS.CustomDataGridView()
        Me.cmbMaitsuki_Kozyo_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Kozyo_Kozyo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbMaitsuki_Kozyo_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbMaitsuki_Kozyo_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Kozyo_Zeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvMaitsuki = New REMS.CustomDataGridView()
        Me.cmbMaitsuki_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtMaitsuki_Tesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkMaitsuki_Taino = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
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
        'txtRoom_id
        '
        Me.txtRoom_id.Location = New System.Drawing.Point(540, 67)
        Me.txtRoom_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRoom_id.Name = "txtRoom_id"
        Me.txtRoom_id.Size = New System.Drawing.Size(102, 27)
        Me.txtRoom_id.TabIndex = 48
        Me.txtRoom_id.Visible = False
        '
        'txtBukken_id
        '
        Me.txtBukken_id.Location = New System.Drawing.Point(540, 39)
        Me.txtBukken_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.Size = New System.Drawing.Size(102, 27)
        Me.txtBukken_id.TabIndex = 47
        Me.txtBukken_id.Visible = False
        '
        'lblBukken_mei
        '
        Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukken_mei.Location = New System.Drawing.Point(217, 39)
        Me.lblBukken_mei.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBukken_mei.Name = "lblBukken_mei"
        Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei.Size = New System.Drawing.Size(320, 25)
        Me.lblBukken_mei.TabIndex = 42
        Me.lblBukken_mei.Text = "物件名"
        '
        'txtRoom_no
        '
        Me.txtRoom_no.Enabled = False
        Me.txtRoom_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRoom_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRoom_no.Location = New System.Drawing.Point(93, 67)
        Me.txtRoom_no.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRoom_no.MaxLength = 9
        Me.txtRoom_no.Name = "txtRoom_no"
        Me.txtRoom_no.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtRoom_no.Size = New System.Drawing.Size(121, 25)
        Me.txtRoom_no.TabIndex = 44
        '
        'txtBukken_no
        '
        Me.txtBukken_no.Enabled = False
        Me.txtBukken_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBukken_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukken_no.Location = New System.Drawing.Point(93, 39)
        Me.txtBukken_no.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBukken_no.MaxLength = 9
        Me.txtBukken_no.Name = "txtBukken_no"
        Me.txtBukken_no.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBukken_no.Size = New System.Drawing.Size(121, 25)
        Me.txtBukken_no.TabIndex = 40
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(24, 67)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(1)
        Me.Label1.Size = New System.Drawing.Size(63, 25)
        Me.Label1.TabIndex = 43
        Me.Label1.Text = "部屋番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label0
        '
        Me.Label0.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label0.Location = New System.Drawing.Point(24, 39)
        Me.Label0.Margin = New System.Windows.Forms.Padding(0)
        Me.Label0.Name = "Label0"
        Me.Label0.Padding = New System.Windows.Forms.Padding(1)
        Me.Label0.Size = New System.Drawing.Size(63, 25)
        Me.Label0.TabIndex = 39
        Me.Label0.Text = "物件番号"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSokin1
        '
        Me.tabSokin1.Controls.Add(Me.tabKihon)
        Me.tabSokin1.Controls.Add(Me.tabSokinsaki)
        Me.tabSokin1.Controls.Add(Me.tabRule)
        Me.tabSokin1.Location = New System.Drawing.Point(24, 98)
        Me.tabSokin1.Margin = New System.Windows.Forms.Padding(2)
        Me.tabSokin1.Name = "tabSokin1"
        Me.tabSokin1.SelectedIndex = 0
        Me.tabSokin1.Size = New System.Drawing.Size(1123, 495)
        Me.tabSokin1.TabIndex = 0
        '
        'tabKihon
        '
        Me.tabKihon.Controls.Add(Me.LabelShuryoDate)
        Me.tabKihon.Controls.Add(Me.dtpShuryoDate)
        Me.tabKihon.Controls.Add(Me.cmbNyukinhi)
        Me.tabKihon.Controls.Add(Me.cmbNyukintsuki)
        Me.tabKihon.Controls.Add(Me.Label72)
        Me.tabKihon.Controls.Add(Me.cmbSokinhi)
        Me.tabKihon.Controls.Add(Me.cmbSokintsuki)
        Me.tabKihon.Controls.Add(Me.Label67)
        Me.tabKihon.Controls.Add(Me.Label65)
        Me.tabKihon.Controls.Add(Me.Label8)
        Me.tabKihon.Controls.Add(Me.lblSokinhi)
        Me.tabKihon.Controls.Add(Me.lblSokintsuki)
        Me.tabKihon.Controls.Add(Me.Label7)
        Me.tabKihon.Controls.Add(Me.lblNyukinhi)
        Me.tabKihon.Controls.Add(Me.lblNyukintsuki)
        Me.tabKihon.Controls.Add(Me.Label2)
        Me.tabKihon.Controls.Add(Me.dtpKaishiDate)
        Me.tabKihon.Controls.Add(Me.Label73)
        Me.tabKihon.Controls.Add(Me.Label27)
        Me.tabKihon.Controls.Add(Me.chkMangaku)
        Me.tabKihon.Controls.Add(Me.Label78)
        Me.tabKihon.Controls.Add(Me.chkKanri_Kaiyaku)
        Me.tabKihon.Controls.Add(Me.chkKanri_Keiyaku)
        Me.tabKihon.Controls.Add(Me.chkUchizei)
        Me.tabKihon.Controls.Add(Me.chkKanri)
        Me.tabKihon.Controls.Add(Me.grpSanshutsu)
        Me.tabKihon.Controls.Add(Me.Label63)
        Me.tabKihon.Controls.Add(Me.grpKanri)
        Me.tabKihon.Controls.Add(Me.Label26)
        Me.tabKihon.Controls.Add(Me.Label25)
        Me.tabKihon.Location = New System.Drawing.Point(4, 29)
        Me.tabKihon.Margin = New System.Windows.Forms.Padding(2)
        Me.tabKihon.Name = "tabKihon"
        Me.tabKihon.Padding = New System.Windows.Forms.Padding(2)
        Me.tabKihon.Size = New System.Drawing.Size(1115, 462)
        Me.tabKihon.TabIndex = 0
        Me.tabKihon.Text = "基本情報"
        Me.tabKihon.UseVisualStyleBackColor = True
        '
        'LabelShuryoDate
        '
        Me.LabelShuryoDate.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelShuryoDate.Location = New System.Drawing.Point(292, 27)
        Me.LabelShuryoDate.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelShuryoDate.Name = "LabelShuryoDate"
        Me.LabelShuryoDate.Size = New System.Drawing.Size(40, 25)
        Me.LabelShuryoDate.TabIndex = 89
        Me.LabelShuryoDate.Text = "終了"
        Me.LabelShuryoDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpShuryoDate
        '
        Me.dtpShuryoDate.CustomFormat = "yyyy/MM"
        Me.dtpShuryoDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpShuryoDate.Location = New System.Drawing.Point(335, 25)
        Me.dtpShuryoDate.Name = "dtpShuryoDate"
        Me.dtpShuryoDate.Size = New System.Drawing.Size(133, 27)
        Me.dtpShuryoDate.TabIndex = 88
        Me.dtpShuryoDate.Value = Nothing
        '
        'cmbNyukinhi
        '
        Me.cmbNyukinhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukinhi.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbNyukinhi.FormattingEnabled = True
        Me.cmbNyukinhi.Location = New System.Drawing.Point(160, 221)
        Me.cmbNyukinhi.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbNyukinhi.Name = "cmbNyukinhi"
        Me.cmbNyukinhi.Size = New System.Drawing.Size(66, 23)
        Me.cmbNyukinhi.TabIndex = 3
        '
        'cmbNyukintsuki
        '
        Me.cmbNyukintsuki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukintsuki.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbNyukintsuki.FormattingEnabled = True
        Me.cmbNyukintsuki.Location = New System.Drawing.Point(89, 221)
        Me.cmbNyukintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbNyukintsuki.Name = "cmbNyukintsuki"
        Me.cmbNyukintsuki.Size = New System.Drawing.Size(66, 23)
        Me.cmbNyukintsuki.TabIndex = 2
        '
        'Label72
        '
        Me.Label72.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label72.Location = New System.Drawing.Point(468, 221)
        Me.Label72.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(87, 23)
        Me.Label72.TabIndex = 5
        Me.Label72.Text = "に送金する"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSokinhi
        '
        Me.cmbSokinhi.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSokinhi.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbSokinhi.FormattingEnabled = True
        Me.cmbSokinhi.Location = New System.Drawing.Point(397, 221)
        Me.cmbSokinhi.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSokinhi.Name = "cmbSokinhi"
        Me.cmbSokinhi.Size = New System.Drawing.Size(66, 23)
        Me.cmbSokinhi.TabIndex = 5
        '
        'cmbSokintsuki
        '
        Me.cmbSokintsuki.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSokintsuki.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbSokintsuki.FormattingEnabled = True
        Me.cmbSokintsuki.Location = New System.Drawing.Point(326, 221)
        Me.cmbSokintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSokintsuki.Name = "cmbSokintsuki"
        Me.cmbSokintsuki.Size = New System.Drawing.Size(66, 23)
        Me.cmbSokintsuki.TabIndex = 4
        '
        'Label67
        '
        Me.Label67.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label67.Location = New System.Drawing.Point(231, 221)
        Me.Label67.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(90, 23)
        Me.Label67.TabIndex = 3
        Me.Label67.Text = "までの入金を"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label65
        '
        Me.Label65.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label65.Location = New System.Drawing.Point(23, 221)
        Me.Label65.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label65.Name = "Label65"
        Me.Label65.Size = New System.Drawing.Size(61, 23)
        Me.Label65.TabIndex = 2
        Me.Label65.Text = "該当月の"
        Me.Label65.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(371, 243)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 23)
        Me.Label8.TabIndex = 87
        Me.Label8.Text = "に送金します"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSokinhi
        '
        Me.lblSokinhi.Location = New System.Drawing.Point(330, 243)
        Me.lblSokinhi.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblSokinhi.Name = "lblSokinhi"
        Me.lblSokinhi.Size = New System.Drawing.Size(38, 23)
        Me.lblSokinhi.TabIndex = 86
        Me.lblSokinhi.Text = "30日"
        Me.lblSokinhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSokintsuki
        '
        Me.lblSokintsuki.Location = New System.Drawing.Point(292, 243)
        Me.lblSokintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSokintsuki.Name = "lblSokintsuki"
        Me.lblSokintsuki.Size = New System.Drawing.Size(38, 23)
        Me.lblSokintsuki.TabIndex = 85
        Me.lblSokintsuki.Text = "12月"
        Me.lblSokintsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(218, 243)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 23)
        Me.Label7.TabIndex = 84
        Me.Label7.Text = "に締めて、"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukinhi
        '
        Me.lblNyukinhi.Location = New System.Drawing.Point(177, 243)
        Me.lblNyukinhi.Margin = New System.Windows.Forms.Padding(0, 0, 3, 0)
        Me.lblNyukinhi.Name = "lblNyukinhi"
        Me.lblNyukinhi.Size = New System.Drawing.Size(38, 23)
        Me.lblNyukinhi.TabIndex = 83
        Me.lblNyukinhi.Text = "30日"
        Me.lblNyukinhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukintsuki
        '
        Me.lblNyukintsuki.Location = New System.Drawing.Point(139, 243)
        Me.lblNyukintsuki.Margin = New System.Windows.Forms.Padding(0)
        Me.lblNyukintsuki.Name = "lblNyukintsuki"
        Me.lblNyukintsuki.Size = New System.Drawing.Size(38, 23)
        Me.lblNyukintsuki.TabIndex = 82
        Me.lblNyukintsuki.Text = "12月"
        Me.lblNyukintsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(23, 243)
        Me.Label2.Margin = New System.Windows.Forms.Padding(3, 0, 0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(116, 23)
        Me.Label2.TabIndex = 81
        Me.Label2.Text = "10月分の家賃は、"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dtpKaishiDate
        '
        Me.dtpKaishiDate.CustomFormat = "yyyy/MM"
        Me.dtpKaishiDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dtpKaishiDate.Location = New System.Drawing.Point(75, 25)
        Me.dtpKaishiDate.Name = "dtpKaishiDate"
        Me.dtpKaishiDate.Size = New System.Drawing.Size(130, 27)
        Me.dtpKaishiDate.TabIndex = 0
        '
        'Label73
        '
        Me.Label73.BackColor = System.Drawing.Color.SeaGreen
        Me.Label73.ForeColor = System.Drawing.Color.White
        Me.Label73.Location = New System.Drawing.Point(2, 269)
        Me.Label73.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(580, 22)
        Me.Label73.TabIndex = 18
        Me.Label73.Text = "管理手数料"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.BackColor = System.Drawing.Color.SeaGreen
        Me.Label27.ForeColor = System.Drawing.Color.White
        Me.Label27.Location = New System.Drawing.Point(2, 54)
        Me.Label27.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(1000, 22)
        Me.Label27.TabIndex = 4
        Me.Label27.Text = "管理形態"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkMangaku
        '
        Me.chkMangaku.AutoSize = True
        Me.chkMangaku.Location = New System.Drawing.Point(631, 295)
        Me.chkMangaku.Margin = New System.Windows.Forms.Padding(1)
        Me.chkMangaku.Name = "chkMangaku"
        Me.chkMangaku.Size = New System.Drawing.Size(288, 24)
        Me.chkMangaku.TabIndex = 11
        Me.chkMangaku.Text = "請求額に対して満額入金するまで送金しない"
        Me.chkMangaku.UseVisualStyleBackColor = True
        '
        'Label78
        '
        Me.Label78.BackColor = System.Drawing.Color.SeaGreen
        Me.Label78.ForeColor = System.Drawing.Color.White
        Me.Label78.Location = New System.Drawing.Point(602, 269)
        Me.Label78.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label78.Name = "Label78"
        Me.Label78.Size = New System.Drawing.Size(400, 22)
        Me.Label78.TabIndex = 76
        Me.Label78.Text = "その他"
        Me.Label78.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkKanri_Kaiyaku
        '
        Me.chkKanri_Kaiyaku.AutoSize = True
        Me.chkKanri_Kaiyaku.Location = New System.Drawing.Point(32, 433)
        Me.chkKanri_Kaiyaku.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKanri_Kaiyaku.Name = "chkKanri_Kaiyaku"
        Me.chkKanri_Kaiyaku.Size = New System.Drawing.Size(457, 24)
        Me.chkKanri_Kaiyaku.TabIndex = 10
        Me.chkKanri_Kaiyaku.Text = "解約月の管理手数料対象額が日割りになる場合、管理手数料を請求しない"
        Me.chkKanri_Kaiyaku.UseVisualStyleBackColor = True
        '
        'chkKanri_Keiyaku
        '
        Me.chkKanri_Keiyaku.AutoSize = True
        Me.chkKanri_Keiyaku.Location = New System.Drawing.Point(32, 409)
        Me.chkKanri_Keiyaku.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKanri_Keiyaku.Name = "chkKanri_Keiyaku"
        Me.chkKanri_Keiyaku.Size = New System.Drawing.Size(470, 24)
        Me.chkKanri_Keiyaku.TabIndex = 9
        Me.chkKanri_Keiyaku.Text = "契約当月の管理手数料対象額が日割りになる場合、管理手数料を請求しない"
        Me.chkKanri_Keiyaku.UseVisualStyleBackColor = True
        '
        'chkUchizei
        '
        Me.chkUchizei.AutoSize = True
        Me.chkUchizei.Location = New System.Drawing.Point(32, 385)
        Me.chkUchizei.Margin = New System.Windows.Forms.Padding(1)
        Me.chkUchizei.Name = "chkUchizei"
        Me.chkUchizei.Size = New System.Drawing.Size(54, 24)
        Me.chkUchizei.TabIndex = 8
        Me.chkUchizei.Text = "内税"
        Me.chkUchizei.UseVisualStyleBackColor = True
        '
        'chkKanri
        '
        Me.chkKanri.AutoSize = True
        Me.chkKanri.Location = New System.Drawing.Point(32, 361)
        Me.chkKanri.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKanri.Name = "chkKanri"
        Me.chkKanri.Size = New System.Drawing.Size(197, 24)
        Me.chkKanri.TabIndex = 7
        Me.chkKanri.Text = "管理手数料を課税扱いにする"
        Me.chkKanri.UseVisualStyleBackColor = True
        '
        'grpSanshutsu
        '
        Me.grpSanshutsu.Controls.Add(Me.txtTeigaku)
        Me.grpSanshutsu.Controls.Add(Me.chkZeikomi)
        Me.grpSanshutsu.Controls.Add(Me.optTeigaku)
        Me.grpSanshutsu.Controls.Add(Me.optTeiritsu)
        Me.grpSanshutsu.Location = New System.Drawing.Point(23, 290)
        Me.grpSanshutsu.Margin = New System.Windows.Forms.Padding(0)
        Me.grpSanshutsu.Name = "grpSanshutsu"
        Me.grpSanshutsu.Padding = New System.Windows.Forms.Padding(2)
        Me.grpSanshutsu.Size = New System.Drawing.Size(372, 70)
        Me.grpSanshutsu.TabIndex = 6
        Me.grpSanshutsu.TabStop = False
        Me.grpSanshutsu.Text = "算出ルール"
        '
        'txtTeigaku
        '
        Me.txtTeigaku.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTeigaku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTeigaku.Location = New System.Drawing.Point(105, 42)
        Me.txtTeigaku.Margin = New System.Windows.Forms.Padding(0)
        Me.txtTeigaku.MaxLength = 9
        Me.txtTeigaku.Name = "txtTeigaku"
        Me.txtTeigaku.Size = New System.Drawing.Size(121, 25)
        Me.txtTeigaku.TabIndex = 3
        Me.txtTeigaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'chkZeikomi
        '
        Me.chkZeikomi.Location = New System.Drawing.Point(105, 21)
        Me.chkZeikomi.Margin = New System.Windows.Forms.Padding(2)
        Me.chkZeikomi.Name = "chkZeikomi"
        Me.chkZeikomi.Size = New System.Drawing.Size(197, 23)
        Me.chkZeikomi.TabIndex = 1
        Me.chkZeikomi.Text = "税込金額を対象にする"
        Me.chkZeikomi.UseVisualStyleBackColor = True
        '
        'optTeigaku
        '
        Me.optTeigaku.Location = New System.Drawing.Point(8, 42)
        Me.optTeigaku.Margin = New System.Windows.Forms.Padding(1)
        Me.optTeigaku.Name = "optTeigaku"
        Me.optTeigaku.Size = New System.Drawing.Size(79, 22)
        Me.optTeigaku.TabIndex = 2
        Me.optTeigaku.TabStop = True
        Me.optTeigaku.Text = "定額"
        Me.optTeigaku.UseVisualStyleBackColor = True
        '
        'optTeiritsu
        '
        Me.optTeiritsu.Checked = True
        Me.optTeiritsu.Location = New System.Drawing.Point(8, 21)
        Me.optTeiritsu.Margin = New System.Windows.Forms.Padding(1)
        Me.optTeiritsu.Name = "optTeiritsu"
        Me.optTeiritsu.Size = New System.Drawing.Size(79, 22)
        Me.optTeiritsu.TabIndex = 0
        Me.optTeiritsu.TabStop = True
        Me.optTeiritsu.Text = "定率"
        Me.optTeiritsu.UseVisualStyleBackColor = True
        '
        'Label63
        '
        Me.Label63.BackColor = System.Drawing.Color.SeaGreen
        Me.Label63.ForeColor = System.Drawing.Color.White
        Me.Label63.Location = New System.Drawing.Point(2, 195)
        Me.Label63.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(1000, 22)
        Me.Label63.TabIndex = 7
        Me.Label63.Text = "送金予定日"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpKanri
        '
        Me.grpKanri.Controls.Add(Me.chkKaiyaku)
        Me.grpKanri.Controls.Add(Me.chkKoushin)
        Me.grpKanri.Controls.Add(Me.chkKeiyaku)
        Me.grpKanri.Controls.Add(Me.optKanri5)
        Me.grpKanri.Controls.Add(Me.optKanri4)
        Me.grpKanri.Controls.Add(Me.optKanri3)
        Me.grpKanri.Controls.Add(Me.optKanri2)
        Me.grpKanri.Controls.Add(Me.optKanri1)
        Me.grpKanri.Location = New System.Drawing.Point(23, 68)
        Me.grpKanri.Margin = New System.Windows.Forms.Padding(0)
        Me.grpKanri.Name = "grpKanri"
        Me.grpKanri.Padding = New System.Windows.Forms.Padding(0)
        Me.grpKanri.Size = New System.Drawing.Size(446, 126)
        Me.grpKanri.TabIndex = 1
        Me.grpKanri.TabStop = False
        '
        'chkKaiyaku
        '
        Me.chkKaiyaku.Location = New System.Drawing.Point(298, 58)
        Me.chkKaiyaku.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKaiyaku.Name = "chkKaiyaku"
        Me.chkKaiyaku.Size = New System.Drawing.Size(82, 21)
        Me.chkKaiyaku.TabIndex = 5
        Me.chkKaiyaku.Text = "解約費用"
        Me.chkKaiyaku.UseVisualStyleBackColor = True
        '
        'chkKoushin
        '
        Me.chkKoushin.Location = New System.Drawing.Point(208, 58)
        Me.chkKoushin.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKoushin.Name = "chkKoushin"
        Me.chkKoushin.Size = New System.Drawing.Size(82, 21)
        Me.chkKoushin.TabIndex = 4
        Me.chkKoushin.Text = "更新費用"
        Me.chkKoushin.UseVisualStyleBackColor = True
        '
        'chkKeiyaku
        '
        Me.chkKeiyaku.Location = New System.Drawing.Point(118, 58)
        Me.chkKeiyaku.Margin = New System.Windows.Forms.Padding(1)
        Me.chkKeiyaku.Name = "chkKeiyaku"
        Me.chkKeiyaku.Size = New System.Drawing.Size(82, 21)
        Me.chkKeiyaku.TabIndex = 3
        Me.chkKeiyaku.Text = "契約費用"
        Me.chkKeiyaku.UseVisualStyleBackColor = True
        '
        'optKanri5
        '
        Me.optKanri5.Location = New System.Drawing.Point(8, 102)
        Me.optKanri5.Margin = New System.Windows.Forms.Padding(1)
        Me.optKanri5.Name = "optKanri5"
        Me.optKanri5.Size = New System.Drawing.Size(287, 21)
        Me.optKanri5.TabIndex = 7
        Me.optKanri5.TabStop = True
        Me.optKanri5.Text = "送金保留中（送金を行わない）"
        Me.optKanri5.UseVisualStyleBackColor = True
        '
        'optKanri4
        '
        Me.optKanri4.Location = New System.Drawing.Point(8, 80)
        Me.optKanri4.Margin = New System.Windows.Forms.Padding(1)
        Me.optKanri4.Name = "optKanri4"
        Me.optKanri4.Size = New System.Drawing.Size(287, 21)
        Me.optKanri4.TabIndex = 6
        Me.optKanri4.TabStop = True
        Me.optKanri4.Text = "自社物件（送金を行わない）"
        Me.optKanri4.UseVisualStyleBackColor = True
        '
        'optKanri3
        '
        Me.optKanri3.Location = New System.Drawing.Point(8, 58)
        Me.optKanri3.Margin = New System.Windows.Forms.Padding(1)
        Me.optKanri3.Name = "optKanri3"
        Me.optKanri3.Size = New System.Drawing.Size(88, 21)
        Me.optKanri3.TabIndex = 2
        Me.optKanri3.TabStop = True
        Me.optKanri3.Text = "仲介物件"
        Me.optKanri3.UseVisualStyleBackColor = True
        '
        'optKanri2
        '
        Me.optKanri2.Location = New System.Drawing.Point(8, 36)
        Me.optKanri2.Margin = New System.Windows.Forms.Padding(1)
        Me.optKanri2.Name = "optKanri2"
        Me.optKanri2.Size = New System.Drawing.Size(88, 21)
        Me.optKanri2.TabIndex = 1
        Me.optKanri2.TabStop = True
        Me.optKanri2.Text = "一括借上"
        Me.optKanri2.UseVisualStyleBackColor = True
        '
        'optKanri1
        '
        Me.optKanri1.Checked = True
        Me.optKanri1.Location = New System.Drawing.Point(8, 14)
        Me.optKanri1.Margin = New System.Windows.Forms.Padding(1)
        Me.optKanri1.Name = "optKanri1"
        Me.optKanri1.Size = New System.Drawing.Size(287, 21)
        Me.optKanri1.TabIndex = 0
        Me.optKanri1.TabStop = True
        Me.optKanri1.Text = "管理委託（契約賃料の送金を行う）"
        Me.optKanri1.UseVisualStyleBackColor = True
        '
        'Label26
        '
        Me.Label26.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label26.Location = New System.Drawing.Point(23, 25)
        Me.Label26.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(47, 27)
        Me.Label26.TabIndex = 0
        Me.Label26.Text = "開始"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.BackColor = System.Drawing.Color.SeaGreen
        Me.Label25.ForeColor = System.Drawing.Color.White
        Me.Label25.Location = New System.Drawing.Point(2, 2)
        Me.Label25.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(1000, 22)
        Me.Label25.TabIndex = 0
        Me.Label25.Text = "業務対象期間"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSokinsaki
        '
        Me.tabSokinsaki.Controls.Add(Me.lblKoza)
        Me.tabSokinsaki.Controls.Add(Me.btnYanushi)
        Me.tabSokinsaki.Controls.Add(Me.lblYanushi)
        Me.tabSokinsaki.Controls.Add(Me.txtSokin)
        Me.tabSokinsaki.Controls.Add(Me.Label74)
        Me.tabSokinsaki.Controls.Add(Me.Label29)
        Me.tabSokinsaki.Controls.Add(Me.cmbSokin)
        Me.tabSokinsaki.Controls.Add(Me.Label28)
        Me.tabSokinsaki.Location = New System.Drawing.Point(4, 24)
        Me.tabSokinsaki.Margin = New System.Windows.Forms.Padding(2)
        Me.tabSokinsaki.Name = "tabSokinsaki"
        Me.tabSokinsaki.Padding = New System.Windows.Forms.Padding(2)
        Me.tabSokinsaki.Size = New System.Drawing.Size(1115, 467)
        Me.tabSokinsaki.TabIndex = 1
        Me.tabSokinsaki.Text = "送金先"
        Me.tabSokinsaki.UseVisualStyleBackColor = True
        '
        'lblKoza
        '
        Me.lblKoza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKoza.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKoza.Location = New System.Drawing.Point(243, 65)
        Me.lblKoza.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKoza.Name = "lblKoza"
        Me.lblKoza.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKoza.Size = New System.Drawing.Size(570, 23)
        Me.lblKoza.TabIndex = 56
        Me.lblKoza.Text = "送金口座名"
        Me.lblKoza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnYanushi
        '
        Me.btnYanushi.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnYanushi.Location = New System.Drawing.Point(215, 29)
        Me.btnYanushi.Name = "btnYanushi"
        Me.btnYanushi.Size = New System.Drawing.Size(25, 25)
        Me.btnYanushi.TabIndex = 1
        Me.btnYanushi.Text = "🔍"
        Me.btnYanushi.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnYanushi.UseVisualStyleBackColor = True
        '
        'lblYanushi
        '
        Me.lblYanushi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblYanushi.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblYanushi.Location = New System.Drawing.Point(243, 29)
        Me.lblYanushi.Margin = New System.Windows.Forms.Padding(0)
        Me.lblYanushi.Name = "lblYanushi"
        Me.lblYanushi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblYanushi.Size = New System.Drawing.Size(570, 25)
        Me.lblYanushi.TabIndex = 1
        Me.lblYanushi.Text = "家主名"
        Me.lblYanushi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSokin
        '
        Me.txtSokin.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSokin.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSokin.Location = New System.Drawing.Point(112, 29)
        Me.txtSokin.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSokin.MaxLength = 9
        Me.txtSokin.Name = "txtSokin"
        Me.txtSokin.Size = New System.Drawing.Size(100, 25)
        Me.txtSokin.TabIndex = 0
        Me.txtSokin.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label74
        '
        Me.Label74.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label74.Location = New System.Drawing.Point(23, 65)
        Me.Label74.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(87, 23)
        Me.Label74.TabIndex = 2
        Me.Label74.Text = "送金先口座"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label29
        '
        Me.Label29.BackColor = System.Drawing.Color.SeaGreen
        Me.Label29.ForeColor = System.Drawing.Color.White
        Me.Label29.Location = New System.Drawing.Point(2, 2)
        Me.Label29.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label29.Name = "Label29"
        Me.Label29.Size = New System.Drawing.Size(1000, 22)
        Me.Label29.TabIndex = 51
        Me.Label29.Text = "送金先"
        Me.Label29.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSokin
        '
        Me.cmbSokin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSokin.DropDownWidth = 500
        Me.cmbSokin.Font = New System.Drawing.Font("Yu Gothic UI", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbSokin.FormattingEnabled = True
        Me.cmbSokin.Location = New System.Drawing.Point(112, 65)
        Me.cmbSokin.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSokin.Name = "cmbSokin"
        Me.cmbSokin.Size = New System.Drawing.Size(128, 23)
        Me.cmbSokin.TabIndex = 2
        '
        'Label28
        '
        Me.Label28.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label28.Location = New System.Drawing.Point(23, 29)
        Me.Label28.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label28.Name = "Label28"
        Me.Label28.Size = New System.Drawing.Size(58, 25)
        Me.Label28.TabIndex = 0
        Me.Label28.Text = "送金先"
        Me.Label28.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabRule
        '
        Me.tabRule.Controls.Add(Me.dgvKoshin_koujo)
        Me.tabRule.Controls.Add(Me.dgvKoshin)
        Me.tabRule.Controls.Add(Me.Label76)
        Me.tabRule.Controls.Add(Me.dgvKeiyaku_koujo)
        Me.tabRule.Controls.Add(Me.dgvKeiyaku)
        Me.tabRule.Controls.Add(Me.Label75)
        Me.tabRule.Controls.Add(Me.dgvMaitsuki_koujo)
        Me.tabRule.Controls.Add(Me.dgvMaitsuki)
        Me.tabRule.Controls.Add(Me.Label30)
        Me.tabRule.Location = New System.Drawing.Point(4, 24)
        Me.tabRule.Margin = New System.Windows.Forms.Padding(2)
        Me.tabRule.Name = "tabRule"
        Me.tabRule.Padding = New System.Windows.Forms.Padding(2)
        Me.tabRule.Size = New System.Drawing.Size(1115, 467)
        Me.tabRule.TabIndex = 2
        Me.tabRule.Text = "送金・控除ルール"
        Me.tabRule.UseVisualStyleBackColor = True
        '
        'dgvKoshin_koujo
        '
        Me.dgvKoshin_koujo.AllowUserToResizeRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKoshin_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKoshin_koujo.ColumnHeadersHeight = 29
        Me.dgvKoshin_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKoshin_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKoshin_Kozyo_Nyukin, Me.txtKoshin_Kozyo_Kozyo, Me.cmbKoshin_Kozyo_Zeikubun, Me.cmbKoshin_Kozyo_Zeiritsu, Me.txtKoshin_Kozyo_Zeigaku})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvKoshin_koujo.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKoshin_koujo.EnableHeadersVisualStyles = False
        Me.dgvKoshin_koujo.Location = New System.Drawing.Point(474, 308)
        Me.dgvKoshin_koujo.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKoshin_koujo.Name = "dgvKoshin_koujo"
        Me.dgvKoshin_koujo.RowHeadersWidth = 30
        Me.dgvKoshin_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKoshin_koujo.RowTemplate.Height = 29
        Me.dgvKoshin_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKoshin_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKoshin_koujo.Size = New System.Drawing.Size(597, 115)
        Me.dgvKoshin_koujo.TabIndex = 18
        Me.dgvKoshin_koujo.TabStop = False
        '
        'cmbKoshin_Kozyo_Nyukin
        '
        Me.cmbKoshin_Kozyo_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Kozyo_Nyukin.DropDownWidth = 150
        Me.cmbKoshin_Kozyo_Nyukin.HeaderText = "入金項目"
        Me.cmbKoshin_Kozyo_Nyukin.MinimumWidth = 6
        Me.cmbKoshin_Kozyo_Nyukin.Name = "cmbKoshin_Kozyo_Nyukin"
        Me.cmbKoshin_Kozyo_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Kozyo_Nyukin.Width = 125
        '
        'txtKoshin_Kozyo_Kozyo
        '
        Me.txtKoshin_Kozyo_Kozyo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N0"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.txtKoshin_Kozyo_Kozyo.DefaultCellStyle = DataGridViewCellStyle10
        Me.txtKoshin_Kozyo_Kozyo.HeaderText = "控除額"
        Me.txtKoshin_Kozyo_Kozyo.MaxInputLength = 9
        Me.txtKoshin_Kozyo_Kozyo.MinimumWidth = 6
        Me.txtKoshin_Kozyo_Kozyo.Name = "txtKoshin_Kozyo_Kozyo"
        Me.txtKoshin_Kozyo_Kozyo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Kozyo_Kozyo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Kozyo_Kozyo.Width = 125
        '
        'cmbKoshin_Kozyo_Zeikubun
        '
        Me.cmbKoshin_Kozyo_Zeikubun.HeaderText = "税区分"
        Me.cmbKoshin_Kozyo_Zeikubun.MinimumWidth = 6
        Me.cmbKoshin_Kozyo_Zeikubun.Name = "cmbKoshin_Kozyo_Zeikubun"
        Me.cmbKoshin_Kozyo_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Kozyo_Zeikubun.Width = 80
        '
        'cmbKoshin_Kozyo_Zeiritsu
        '
        Me.cmbKoshin_Kozyo_Zeiritsu.HeaderText = "税率"
        Me.cmbKoshin_Kozyo_Zeiritsu.MinimumWidth = 6
        Me.cmbKoshin_Kozyo_Zeiritsu.Name = "cmbKoshin_Kozyo_Zeiritsu"
        Me.cmbKoshin_Kozyo_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Kozyo_Zeiritsu.Width = 80
        '
        'txtKoshin_Kozyo_Zeigaku
        '
        Me.txtKoshin_Kozyo_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N0"
        Me.txtKoshin_Kozyo_Zeigaku.DefaultCellStyle = DataGridViewCellStyle9
        Me.txtKoshin_Kozyo_Zeigaku.HeaderText = "税額"
        Me.txtKoshin_Kozyo_Zeigaku.MaxInputLength = 9
        Me.txtKoshin_Kozyo_Zeigaku.MinimumWidth = 6
        Me.txtKoshin_Kozyo_Zeigaku.Name = "txtKoshin_Kozyo_Zeigaku"
        Me.txtKoshin_Kozyo_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Kozyo_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Kozyo_Zeigaku.Width = 125
        '
        'dgvKoshin
        '
        Me.dgvKoshin.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKoshin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvKoshin.ColumnHeadersHeight = 29
        Me.dgvKoshin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKoshin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKoshin_Nyukin, Me.txtKoshin_Sokin, Me.txtKoshin_Tesuryo, Me.chkKoshin_Taino})
        Me.dgvKoshin.EnableHeadersVisualStyles = False
        Me.dgvKoshin.Location = New System.Drawing.Point(20, 308)
        Me.dgvKoshin.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKoshin.Name = "dgvKoshin"
        Me.dgvKoshin.RowHeadersWidth = 30
        Me.dgvKoshin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKoshin.RowTemplate.Height = 29
        Me.dgvKoshin.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKoshin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKoshin.Size = New System.Drawing.Size(451, 115)
        Me.dgvKoshin.TabIndex = 17
        Me.dgvKoshin.TabStop = False
        '
        'cmbKoshin_Nyukin
        '
        Me.cmbKoshin_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Nyukin.HeaderText = "入金項目"
        Me.cmbKoshin_Nyukin.MinimumWidth = 6
        Me.cmbKoshin_Nyukin.Name = "cmbKoshin_Nyukin"
        Me.cmbKoshin_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Nyukin.Width = 125
        '
        'txtKoshin_Sokin
        '
        Me.txtKoshin_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.NullValue = Nothing
        Me.txtKoshin_Sokin.DefaultCellStyle = DataGridViewCellStyle7
        Me.txtKoshin_Sokin.HeaderText = "送金率(%)"
        Me.txtKoshin_Sokin.MaxInputLength = 6
        Me.txtKoshin_Sokin.MinimumWidth = 6
        Me.txtKoshin_Sokin.Name = "txtKoshin_Sokin"
        Me.txtKoshin_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Sokin.Width = 80
        '
        'txtKoshin_Tesuryo
        '
        Me.txtKoshin_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtKoshin_Tesuryo.DefaultCellStyle = DataGridViewCellStyle6
        Me.txtKoshin_Tesuryo.HeaderText = "手数料(%)"
        Me.txtKoshin_Tesuryo.MaxInputLength = 6
        Me.txtKoshin_Tesuryo.MinimumWidth = 6
        Me.txtKoshin_Tesuryo.Name = "txtKoshin_Tesuryo"
        Me.txtKoshin_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Tesuryo.Width = 80
        '
        'chkKoshin_Taino
        '
        Me.chkKoshin_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKoshin_Taino.HeaderText = "滞納保障"
        Me.chkKoshin_Taino.MinimumWidth = 6
        Me.chkKoshin_Taino.Name = "chkKoshin_Taino"
        Me.chkKoshin_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKoshin_Taino.Width = 90
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.SeaGreen
        Me.Label76.ForeColor = System.Drawing.Color.White
        Me.Label76.Location = New System.Drawing.Point(2, 284)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(1100, 22)
        Me.Label76.TabIndex = 16
        Me.Label76.Text = "更新"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvKeiyaku_koujo
        '
        Me.dgvKeiyaku_koujo.AllowUserToResizeRows = False
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyaku_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvKeiyaku_koujo.ColumnHeadersHeight = 29
        Me.dgvKeiyaku_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyaku_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyaku_Kozyo_Nyukin, Me.txtKeiyaku_Kozyo_Kozyo, Me.cmbKeiyaku_Kozyo_Zeikubun, Me.cmbKeiyaku_Kozyo_Zeiritsu, Me.txtKeiyaku_Kozyo_Zeigaku})
        Me.dgvKeiyaku_koujo.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku_koujo.Location = New System.Drawing.Point(474, 167)
        Me.dgvKeiyaku_koujo.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyaku_koujo.Name = "dgvKeiyaku_koujo"
        Me.dgvKeiyaku_koujo.RowHeadersWidth = 30
        Me.dgvKeiyaku_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyaku_koujo.RowTemplate.Height = 29
        Me.dgvKeiyaku_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKeiyaku_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku_koujo.Size = New System.Drawing.Size(597, 115)
        Me.dgvKeiyaku_koujo.TabIndex = 15
        Me.dgvKeiyaku_koujo.TabStop = False
        '
        'cmbKeiyaku_Kozyo_Nyukin
        '
        Me.cmbKeiyaku_Kozyo_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Kozyo_Nyukin.DropDownWidth = 150
        Me.cmbKeiyaku_Kozyo_Nyukin.HeaderText = "入金項目"
        Me.cmbKeiyaku_Kozyo_Nyukin.MinimumWidth = 6
        Me.cmbKeiyaku_Kozyo_Nyukin.Name = "cmbKeiyaku_Kozyo_Nyukin"
        Me.cmbKeiyaku_Kozyo_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Kozyo_Nyukin.Width = 125
        '
        'txtKeiyaku_Kozyo_Kozyo
        '
        Me.txtKeiyaku_Kozyo_Kozyo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.txtKeiyaku_Kozyo_Kozyo.DefaultCellStyle = DataGridViewCellStyle4
        Me.txtKeiyaku_Kozyo_Kozyo.HeaderText = "控除額"
        Me.txtKeiyaku_Kozyo_Kozyo.MaxInputLength = 9
        Me.txtKeiyaku_Kozyo_Kozyo.MinimumWidth = 6
        Me.txtKeiyaku_Kozyo_Kozyo.Name = "txtKeiyaku_Kozyo_Kozyo"
        Me.txtKeiyaku_Kozyo_Kozyo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Kozyo_Kozyo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Kozyo_Kozyo.Width = 125
        '
        'cmbKeiyaku_Kozyo_Zeikubun
        '
        Me.cmbKeiyaku_Kozyo_Zeikubun.HeaderText = "税区分"
        Me.cmbKeiyaku_Kozyo_Zeikubun.MinimumWidth = 6
        Me.cmbKeiyaku_Kozyo_Zeikubun.Name = "cmbKeiyaku_Kozyo_Zeikubun"
        Me.cmbKeiyaku_Kozyo_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Kozyo_Zeikubun.Width = 80
        '
        'cmbKeiyaku_Kozyo_Zeiritsu
        '
        Me.cmbKeiyaku_Kozyo_Zeiritsu.HeaderText = "税率"
        Me.cmbKeiyaku_Kozyo_Zeiritsu.MinimumWidth = 6
        Me.cmbKeiyaku_Kozyo_Zeiritsu.Name = "cmbKeiyaku_Kozyo_Zeiritsu"
        Me.cmbKeiyaku_Kozyo_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Kozyo_Zeiritsu.Width = 80
        '
        'txtKeiyaku_Kozyo_Zeigaku
        '
        Me.txtKeiyaku_Kozyo_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "N0"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.txtKeiyaku_Kozyo_Zeigaku.DefaultCellStyle = DataGridViewCellStyle14
        Me.txtKeiyaku_Kozyo_Zeigaku.HeaderText = "税額"
        Me.txtKeiyaku_Kozyo_Zeigaku.MaxInputLength = 9
        Me.txtKeiyaku_Kozyo_Zeigaku.MinimumWidth = 6
        Me.txtKeiyaku_Kozyo_Zeigaku.Name = "txtKeiyaku_Kozyo_Zeigaku"
        Me.txtKeiyaku_Kozyo_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Kozyo_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Kozyo_Zeigaku.Width = 125
        '
        'dgvKeiyaku
        '
        Me.dgvKeiyaku.AllowUserToResizeRows = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle15.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvKeiyaku.ColumnHeadersHeight = 29
        Me.dgvKeiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyaku_Nyukin, Me.txtKeiyaku_Sokin, Me.txtKeiyaku_Tesuryo, Me.chkKeiyaku_Taino})
        Me.dgvKeiyaku.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku.Location = New System.Drawing.Point(20, 167)
        Me.dgvKeiyaku.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyaku.Name = "dgvKeiyaku"
        Me.dgvKeiyaku.RowHeadersWidth = 30
        Me.dgvKeiyaku.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyaku.RowTemplate.Height = 29
        Me.dgvKeiyaku.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKeiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku.Size = New System.Drawing.Size(451, 115)
        Me.dgvKeiyaku.TabIndex = 14
        Me.dgvKeiyaku.TabStop = False
        '
        'cmbKeiyaku_Nyukin
        '
        Me.cmbKeiyaku_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Nyukin.DropDownWidth = 150
        Me.cmbKeiyaku_Nyukin.HeaderText = "入金項目"
        Me.cmbKeiyaku_Nyukin.MinimumWidth = 6
        Me.cmbKeiyaku_Nyukin.Name = "cmbKeiyaku_Nyukin"
        Me.cmbKeiyaku_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Nyukin.Width = 125
        '
        'txtKeiyaku_Sokin
        '
        Me.txtKeiyaku_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.NullValue = Nothing
        Me.txtKeiyaku_Sokin.DefaultCellStyle = DataGridViewCellStyle16
        Me.txtKeiyaku_Sokin.HeaderText = "送金率(%)"
        Me.txtKeiyaku_Sokin.MaxInputLength = 6
        Me.txtKeiyaku_Sokin.MinimumWidth = 6
        Me.txtKeiyaku_Sokin.Name = "txtKeiyaku_Sokin"
        Me.txtKeiyaku_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Sokin.Width = 80
        '
        'txtKeiyaku_Tesuryo
        '
        Me.txtKeiyaku_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtKeiyaku_Tesuryo.DefaultCellStyle = DataGridViewCellStyle19
        Me.txtKeiyaku_Tesuryo.HeaderText = "手数料(%)"
        Me.txtKeiyaku_Tesuryo.MaxInputLength = 6
        Me.txtKeiyaku_Tesuryo.MinimumWidth = 6
        Me.txtKeiyaku_Tesuryo.Name = "txtKeiyaku_Tesuryo"
        Me.txtKeiyaku_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Tesuryo.Width = 80
        '
        'chkKeiyaku_Taino
        '
        Me.chkKeiyaku_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKeiyaku_Taino.HeaderText = "滞納保障"
        Me.chkKeiyaku_Taino.MinimumWidth = 6
        Me.chkKeiyaku_Taino.Name = "chkKeiyaku_Taino"
        Me.chkKeiyaku_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKeiyaku_Taino.Width = 90
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.SeaGreen
        Me.Label75.ForeColor = System.Drawing.Color.White
        Me.Label75.Location = New System.Drawing.Point(2, 143)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(1100, 22)
        Me.Label75.TabIndex = 13
        Me.Label75.Text = "契約"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvMaitsuki_koujo
        '
        Me.dgvMaitsuki_koujo.AllowUserToResizeRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMaitsuki_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvMaitsuki_koujo.ColumnHeadersHeight = 29
        Me.dgvMaitsuki_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMaitsuki_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbMaitsuki_Kozyo_Nyukin, Me.txtMaitsuki_Kozyo_Kozyo, Me.cmbMaitsuki_Kozyo_Zeikubun, Me.cmbMaitsuki_Kozyo_Zeiritsu, Me.txtMaitsuki_Kozyo_Zeigaku})
        Me.dgvMaitsuki_koujo.EnableHeadersVisualStyles = False
        Me.dgvMaitsuki_koujo.Location = New System.Drawing.Point(474, 26)
        Me.dgvMaitsuki_koujo.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvMaitsuki_koujo.Name = "dgvMaitsuki_koujo"
        Me.dgvMaitsuki_koujo.RowHeadersWidth = 30
        Me.dgvMaitsuki_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaitsuki_koujo.RowTemplate.Height = 29
        Me.dgvMaitsuki_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMaitsuki_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaitsuki_koujo.Size = New System.Drawing.Size(597, 115)
        Me.dgvMaitsuki_koujo.TabIndex = 12
        Me.dgvMaitsuki_koujo.TabStop = False
        '
        'cmbMaitsuki_Kozyo_Nyukin
        '
        Me.cmbMaitsuki_Kozyo_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Kozyo_Nyukin.DropDownWidth = 150
        Me.cmbMaitsuki_Kozyo_Nyukin.HeaderText = "入金項目"
        Me.cmbMaitsuki_Kozyo_Nyukin.MinimumWidth = 6
        Me.cmbMaitsuki_Kozyo_Nyukin.Name = "cmbMaitsuki_Kozyo_Nyukin"
        Me.cmbMaitsuki_Kozyo_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Kozyo_Nyukin.Width = 125
        '
        'txtMaitsuki_Kozyo_Kozyo
        '
        Me.txtMaitsuki_Kozyo_Kozyo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "N0"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.txtMaitsuki_Kozyo_Kozyo.DefaultCellStyle = DataGridViewCellStyle17
        Me.txtMaitsuki_Kozyo_Kozyo.HeaderText = "控除額"
        Me.txtMaitsuki_Kozyo_Kozyo.MaxInputLength = 9
        Me.txtMaitsuki_Kozyo_Kozyo.MinimumWidth = 6
        Me.txtMaitsuki_Kozyo_Kozyo.Name = "txtMaitsuki_Kozyo_Kozyo"
        Me.txtMaitsuki_Kozyo_Kozyo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Kozyo_Kozyo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Kozyo_Kozyo.Width = 125
        '
        'cmbMaitsuki_Kozyo_Zeikubun
        '
        Me.cmbMaitsuki_Kozyo_Zeikubun.HeaderText = "税区分"
        Me.cmbMaitsuki_Kozyo_Zeikubun.MinimumWidth = 6
        Me.cmbMaitsuki_Kozyo_Zeikubun.Name = "cmbMaitsuki_Kozyo_Zeikubun"
        Me.cmbMaitsuki_Kozyo_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Kozyo_Zeikubun.Width = 80
        '
        'cmbMaitsuki_Kozyo_Zeiritsu
        '
        Me.cmbMaitsuki_Kozyo_Zeiritsu.HeaderText = "税率"
        Me.cmbMaitsuki_Kozyo_Zeiritsu.MinimumWidth = 6
        Me.cmbMaitsuki_Kozyo_Zeiritsu.Name = "cmbMaitsuki_Kozyo_Zeiritsu"
        Me.cmbMaitsuki_Kozyo_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Kozyo_Zeiritsu.Width = 80
        '
        'txtMaitsuki_Kozyo_Zeigaku
        '
        Me.txtMaitsuki_Kozyo_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "N0"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.txtMaitsuki_Kozyo_Zeigaku.DefaultCellStyle = DataGridViewCellStyle18
        Me.txtMaitsuki_Kozyo_Zeigaku.HeaderText = "税額"
        Me.txtMaitsuki_Kozyo_Zeigaku.MaxInputLength = 9
        Me.txtMaitsuki_Kozyo_Zeigaku.MinimumWidth = 6
        Me.txtMaitsuki_Kozyo_Zeigaku.Name = "txtMaitsuki_Kozyo_Zeigaku"
        Me.txtMaitsuki_Kozyo_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Kozyo_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Kozyo_Zeigaku.Width = 125
        '
        'dgvMaitsuki
        '
        Me.dgvMaitsuki.AllowUserToResizeRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMaitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvMaitsuki.ColumnHeadersHeight = 29
        Me.dgvMaitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMaitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbMaitsuki_Nyukin, Me.txtMaitsuki_Sokin, Me.txtMaitsuki_Tesuryo, Me.chkMaitsuki_Taino})
        Me.dgvMaitsuki.EnableHeadersVisualStyles = False
        Me.dgvMaitsuki.Location = New System.Drawing.Point(20, 26)
        Me.dgvMaitsuki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvMaitsuki.Name = "dgvMaitsuki"
        Me.dgvMaitsuki.RowHeadersWidth = 30
        Me.dgvMaitsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaitsuki.RowTemplate.Height = 29
        Me.dgvMaitsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMaitsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaitsuki.Size = New System.Drawing.Size(451, 115)
        Me.dgvMaitsuki.TabIndex = 11
        Me.dgvMaitsuki.TabStop = False
        '
        'cmbMaitsuki_Nyukin
        '
        Me.cmbMaitsuki_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Nyukin.DropDownWidth = 180
        Me.cmbMaitsuki_Nyukin.HeaderText = "入金項目"
        Me.cmbMaitsuki_Nyukin.MinimumWidth = 6
        Me.cmbMaitsuki_Nyukin.Name = "cmbMaitsuki_Nyukin"
        Me.cmbMaitsuki_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Nyukin.Width = 125
        '
        'txtMaitsuki_Sokin
        '
        Me.txtMaitsuki_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.NullValue = Nothing
        Me.txtMaitsuki_Sokin.DefaultCellStyle = DataGridViewCellStyle12
        Me.txtMaitsuki_Sokin.HeaderText = "送金率(%)"
        Me.txtMaitsuki_Sokin.MaxInputLength = 6
        Me.txtMaitsuki_Sokin.MinimumWidth = 6
        Me.txtMaitsuki_Sokin.Name = "txtMaitsuki_Sokin"
        Me.txtMaitsuki_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Sokin.Width = 80
        '
        'txtMaitsuki_Tesuryo
        '
        Me.txtMaitsuki_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtMaitsuki_Tesuryo.DefaultCellStyle = DataGridViewCellStyle11
        Me.txtMaitsuki_Tesuryo.HeaderText = "手数料(%)"
        Me.txtMaitsuki_Tesuryo.MaxInputLength = 6
        Me.txtMaitsuki_Tesuryo.MinimumWidth = 6
        Me.txtMaitsuki_Tesuryo.Name = "txtMaitsuki_Tesuryo"
        Me.txtMaitsuki_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Tesuryo.Width = 80
        '
        'chkMaitsuki_Taino
        '
        Me.chkMaitsuki_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkMaitsuki_Taino.HeaderText = "滞納保障"
        Me.chkMaitsuki_Taino.MinimumWidth = 6
        Me.chkMaitsuki_Taino.Name = "chkMaitsuki_Taino"
        Me.chkMaitsuki_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkMaitsuki_Taino.Width = 90
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.SeaGreen
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(2, 2)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(1100, 22)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "毎月"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.Enabled = False
        Me.txtUpdateTime.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUpdateTime.Location = New System.Drawing.Point(93, 11)
        Me.txtUpdateTime.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.Size = New System.Drawing.Size(121, 25)
        Me.txtUpdateTime.TabIndex = 52
        Me.txtUpdateTime.Visible = False
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(911, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(1035, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'frmSokinrule
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1154, 596)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.txtUpdateTime)
        Me.Controls.Add(Me.tabSokin1)
        Me.Controls.Add(Me.txtRoom_id)
        Me.Controls.Add(Me.txtBukken_id)
        Me.Controls.Add(Me.lblBukken_mei)
        Me.Controls.Add(Me.txtRoom_no)
        Me.Controls.Add(Me.txtBukken_no)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label0)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmSokinrule"
        Me.Text = "送金ルール"
        Me.tabSokin1.ResumeLayout(False)
        Me.tabKihon.ResumeLayout(False)
        Me.tabKihon.PerformLayout()
        Me.grpSanshutsu.ResumeLayout(False)
        Me.grpSanshutsu.PerformLayout()
        Me.grpKanri.ResumeLayout(False)
        Me.tabSokinsaki.ResumeLayout(False)
        Me.tabSokinsaki.PerformLayout()
        Me.tabRule.ResumeLayout(False)
        CType(Me.dgvKoshin_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKoshin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKeiyaku_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMaitsuki_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMaitsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
