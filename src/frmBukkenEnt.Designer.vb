Partial Class frmBukkenEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle34 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle35 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.pnlParking = New System.Windows.Forms.Panel()
        Me.dgvParkingList = New System.Windows.Forms.DataGridView()
        Me.colROOM_NO_P = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_CLASS_MEI_P = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID_P = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelParkingCnt = New System.Windows.Forms.Label()
        Me.pnlButtonParking = New System.Windows.Forms.Panel()
        Me.btnDelParking = New System.Windows.Forms.Button()
        Me.btnUpdParking = New System.Windows.Forms.Button()
        Me.btnInsParking = New System.Windows.Forms.Button()
        Me.LabelParking = New System.Windows.Forms.Label()
        Me.pnlRoom = New System.Windows.Forms.Panel()
        Me.LabelRoomCnt = New System.Windows.Forms.Label()
        Me.dgvRoomList = New System.Windows.Forms.DataGridView()
        Me.colROOM_CLASS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFLOOR_PLAN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_SIZE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_STATUS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlButtonRoom = New System.Windows.Forms.Panel()
        Me.btnDelRoom = New System.Windows.Forms.Button()
        Me.btnUpdRoom = New System.Windows.Forms.Button()
        Me.btnInsRoom = New System.Windows.Forms.Button()
        Me.LabelRoom = New System.Windows.Forms.Label()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        Me.LabelBiko = New System.Windows.Forms.Label()
        Me.cmbBkClassCD = New System.Windows.Forms.ComboBox()
        Me.LabelBk_Class_CD = New System.Windows.Forms.Label()
        Me.cmbOwnClassCD = New System.Windows.Forms.ComboBox()
        Me.LabelOwn_Class_CD = New System.Windows.Forms.Label()
        Me.lblTANTO_MEI = New System.Windows.Forms.Label()
        Me.btnUserSearch = New System.Windows.Forms.Button()
        Me.LabelTantoID = New System.Windows.Forms.Label()
        Me.txtTANTO_ID = New System.Windows.Forms.TextBox()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.LabelAddr3 = New System.Windows.Forms.Label()
        Me.LabelAddr2 = New System.Windows.Forms.Label()
        Me.LabelAddr1 = New System.Windows.Forms.Label()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.LabelPostCD = New System.Windows.Forms.Label()
        Me.LabelBukkenMeiKana = New System.Windows.Forms.Label()
        Me.txtBUKKEN_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.LabelBukkenMei = New System.Windows.Forms.Label()
        Me.txtBUKKEN_MEI = New System.Windows.Forms.TextBox()
        Me.LabelBukkenNO = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.tabKeiyakuSub = New System.Windows.Forms.TabControl()
        Me.tabRentDepositKouza = New System.Windows.Forms.TabPage()
        Me.pnlKeiyakuCtlDefault = New System.Windows.Forms.Panel()
        Me.cmbSeikyuMonthKbnDef = New System.Windows.Forms.ComboBox()
        Me.LabelSeikyuMonthKbnDef = New System.Windows.Forms.Label()
        Me.LabelKeiyakuCtlDefault = New System.Windows.Forms.Label()
        Me.pnlRentDepositKouza = New System.Windows.Forms.Panel()
        Me.pnlKeiyaku = New System.Windows.Forms.Panel()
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
        Me.pnlMaituki = New System.Windows.Forms.Panel()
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
        Me.LabelRentDepositKouza = New System.Windows.Forms.Label()
        Me.grpRent_nyukin_kbn = New System.Windows.Forms.GroupBox()
        Me.optKobetsu = New System.Windows.Forms.RadioButton()
        Me.optKyoyu = New System.Windows.Forms.RadioButton()
        Me.tabBukkenOwn = New System.Windows.Forms.TabPage()
        Me.dgvBukkenOwnList = New System.Windows.Forms.DataGridView()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKARINUSHI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_START_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_END_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.LabelBUKKEN_OWN_HIS = New System.Windows.Forms.Label()
        Me.pnlBukkenOwn = New System.Windows.Forms.Panel()
        Me.btnUpdBukkenOwn = New System.Windows.Forms.Button()
        Me.txtOWN_END_DATE = New REMS.NullableDateTimePicker2()
        Me.LabelOWN_END_DATE = New System.Windows.Forms.Label()
        Me.txtOWN_START_DATE = New REMS.NullableDateTimePicker2()
        Me.LabelOWN_START_DATE = New System.Windows.Forms.Label()
        Me.lblOWNER_MEI = New System.Windows.Forms.Label()
        Me.btnOwnerSearch = New System.Windows.Forms.Button()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.LabelOWNER = New System.Windows.Forms.Label()
        Me.lblKASHINUSHI_MEI = New System.Windows.Forms.Label()
        Me.btnOwnerSearch_K = New System.Windows.Forms.Button()
        Me.txtKASHINUSHI_ID = New System.Windows.Forms.TextBox()
        Me.LabelKASHINUSHI = New System.Windows.Forms.Label()
        Me.LabelBukkenOwn = New System.Windows.Forms.Label()
        Me.tabSokin = New System.Windows.Forms.TabPage()
        Me.lblSokinLockText = New System.Windows.Forms.Label()
        Me.dgvSokinRoleList = New System.Windows.Forms.DataGridView()
        Me.colSOKIN_SEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_OWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_KIKAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKANRI_KEITAI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGYOMU_KIKAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKANRI_FEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.pnlButtonSokin = New System.Windows.Forms.Panel()
        Me.btnDelSokin = New System.Windows.Forms.Button()
        Me.btnUpdSokin = New System.Windows.Forms.Button()
        Me.btnInsSokin = New System.Windows.Forms.Button()
        Me.pnlSokinLock = New System.Windows.Forms.Panel()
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
        Me.txtEMPTY_COUNT_L = New System.Windows.Forms.TextBox()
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
        Me.pnlBukkenInfo = New System.Windows.Forms.Panel()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.lblBukkenInfo_Bukken_mei = New System.Windows.Forms.Label()
        Me.txtBukkenInfo_Bukken_no = New System.Windows.Forms.TextBox()
        Me.LabelBukkenInfo_BukkenNo = New System.Windows.Forms.Label()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.pnlParking.SuspendLayout()
        CType(Me.dgvParkingList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtonParking.SuspendLayout()
        Me.pnlRoom.SuspendLayout()
        CType(Me.dgvRoomList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtonRoom.SuspendLayout()
        Me.tabKeiyaku.SuspendLayout()
        Me.tabKeiyakuSub.SuspendLayout()
        Me.tabRentDepositKouza.SuspendLayout()
        Me.pnlKeiyakuCtlDefault.SuspendLayout()
        Me.pnlRentDepositKouza.SuspendLayout()
        Me.pnlKeiyaku.SuspendLayout()
        Me.pnlMaituki.SuspendLayout()
        Me.grpRent_nyukin_kbn.SuspendLayout()
        Me.tabBukkenOwn.SuspendLayout()
        CType(Me.dgvBukkenOwnList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBukkenOwn.SuspendLayout()
        Me.tabSokin.SuspendLayout()
        CType(Me.dgvSokinRoleList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlButtonSokin.SuspendLayout()
        Me.tabOshirase.SuspendLayout()
        Me.grpMokuhyo.SuspendLayout()
        Me.pnlBukkenInfo.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabKeiyaku)
        Me.tabMain.Controls.Add(Me.tabSokin)
        Me.tabMain.Controls.Add(Me.tabOshirase)
        Me.tabMain.Location = New System.Drawing.Point(12, 83)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1220, 600)
        Me.tabMain.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.pnlParking)
        Me.tabBase.Controls.Add(Me.pnlRoom)
        Me.tabBase.Controls.Add(Me.txtBIKO)
        Me.tabBase.Controls.Add(Me.LabelBiko)
        Me.tabBase.Controls.Add(Me.cmbBkClassCD)
        Me.tabBase.Controls.Add(Me.LabelBk_Class_CD)
        Me.tabBase.Controls.Add(Me.cmbOwnClassCD)
        Me.tabBase.Controls.Add(Me.LabelOwn_Class_CD)
        Me.tabBase.Controls.Add(Me.lblTANTO_MEI)
        Me.tabBase.Controls.Add(Me.btnUserSearch)
        Me.tabBase.Controls.Add(Me.LabelTantoID)
        Me.tabBase.Controls.Add(Me.txtTANTO_ID)
        Me.tabBase.Controls.Add(Me.txtADDR3)
        Me.tabBase.Controls.Add(Me.txtADDR2)
        Me.tabBase.Controls.Add(Me.txtADDR1)
        Me.tabBase.Controls.Add(Me.LabelAddr3)
        Me.tabBase.Controls.Add(Me.LabelAddr2)
        Me.tabBase.Controls.Add(Me.LabelAddr1)
        Me.tabBase.Controls.Add(Me.txtPOST_CD)
        Me.tabBase.Controls.Add(Me.btnPostal)
        Me.tabBase.Controls.Add(Me.LabelPostCD)
        Me.tabBase.Controls.Add(Me.LabelBukkenMeiKana)
        Me.tabBase.Controls.Add(Me.txtBUKKEN_MEI_KANA)
        Me.tabBase.Controls.Add(Me.LabelBukkenMei)
        Me.tabBase.Controls.Add(Me.txtBUKKEN_MEI)
        Me.tabBase.Controls.Add(Me.LabelBukkenNO)
        Me.tabBase.Controls.Add(Me.txtBUKKEN_NO)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1212, 567)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'pnlParking
        '
        Me.pnlParking.Controls.Add(Me.dgvParkingList)
        Me.pnlParking.Controls.Add(Me.LabelParkingCnt)
        Me.pnlParking.Controls.Add(Me.pnlButtonParking)
        Me.pnlParking.Controls.Add(Me.LabelParking)
        Me.pnlParking.Location = New System.Drawing.Point(590, 301)
        Me.pnlParking.Name = "pnlParking"
        Me.pnlParking.Size = New System.Drawing.Size(617, 260)
        Me.pnlParking.TabIndex = 14
        Me.pnlParking.TabStop = True
        '
        'dgvParkingList
        '
        Me.dgvParkingList.AllowUserToAddRows = False
        Me.dgvParkingList.AllowUserToDeleteRows = False
        Me.dgvParkingList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvParkingList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvParkingList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvParkingList.ColumnHeadersHeight = 29
        Me.dgvParkingList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvParkingList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colROOM_NO_P, Me.colROOM_CLASS_MEI_P, Me.colROOM_ID_P})
        Me.dgvParkingList.EnableHeadersVisualStyles = False
        Me.dgvParkingList.Location = New System.Drawing.Point(28, 73)
        Me.dgvParkingList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvParkingList.MultiSelect = False
        Me.dgvParkingList.Name = "dgvParkingList"
        Me.dgvParkingList.ReadOnly = True
        Me.dgvParkingList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvParkingList.RowHeadersVisible = False
        Me.dgvParkingList.RowHeadersWidth = 51
        Me.dgvParkingList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvParkingList.RowTemplate.Height = 25
        Me.dgvParkingList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvParkingList.ShowCellToolTips = False
        Me.dgvParkingList.Size = New System.Drawing.Size(260, 180)
        Me.dgvParkingList.TabIndex = 23
        Me.dgvParkingList.TabStop = False
        '
        'colROOM_NO_P
        '
        Me.colROOM_NO_P.DataPropertyName = "ROOM_NO"
        DataGridViewCellStyle26.Format = "N0"
        DataGridViewCellStyle26.NullValue = Nothing
        Me.colROOM_NO_P.DefaultCellStyle = DataGridViewCellStyle26
        Me.colROOM_NO_P.HeaderText = "部屋番号"
        Me.colROOM_NO_P.MaxInputLength = 16
        Me.colROOM_NO_P.MinimumWidth = 6
        Me.colROOM_NO_P.Name = "colROOM_NO_P"
        Me.colROOM_NO_P.ReadOnly = True
        Me.colROOM_NO_P.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colROOM_NO_P.Width = 120
        '
        'colROOM_CLASS_MEI_P
        '
        Me.colROOM_CLASS_MEI_P.DataPropertyName = "ROOM_CLASS_MEI"
        Me.colROOM_CLASS_MEI_P.HeaderText = "情報"
        Me.colROOM_CLASS_MEI_P.MaxInputLength = 50
        Me.colROOM_CLASS_MEI_P.MinimumWidth = 6
        Me.colROOM_CLASS_MEI_P.Name = "colROOM_CLASS_MEI_P"
        Me.colROOM_CLASS_MEI_P.ReadOnly = True
        Me.colROOM_CLASS_MEI_P.Width = 120
        '
        'colROOM_ID_P
        '
        Me.colROOM_ID_P.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID_P.HeaderText = "部屋ID"
        Me.colROOM_ID_P.MaxInputLength = 9
        Me.colROOM_ID_P.MinimumWidth = 6
        Me.colROOM_ID_P.Name = "colROOM_ID_P"
        Me.colROOM_ID_P.ReadOnly = True
        Me.colROOM_ID_P.Visible = False
        Me.colROOM_ID_P.Width = 125
        '
        'LabelParkingCnt
        '
        Me.LabelParkingCnt.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelParkingCnt.Location = New System.Drawing.Point(28, 48)
        Me.LabelParkingCnt.Name = "LabelParkingCnt"
        Me.LabelParkingCnt.Size = New System.Drawing.Size(69, 20)
        Me.LabelParkingCnt.TabIndex = 106
        Me.LabelParkingCnt.Text = "合計：0件"
        Me.LabelParkingCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlButtonParking
        '
        Me.pnlButtonParking.Controls.Add(Me.btnDelParking)
        Me.pnlButtonParking.Controls.Add(Me.btnUpdParking)
        Me.pnlButtonParking.Controls.Add(Me.btnInsParking)
        Me.pnlButtonParking.Location = New System.Drawing.Point(211, 4)
        Me.pnlButtonParking.Name = "pnlButtonParking"
        Me.pnlButtonParking.Size = New System.Drawing.Size(400, 40)
        Me.pnlButtonParking.TabIndex = 0
        Me.pnlButtonParking.TabStop = True
        '
        'btnDelParking
        '
        Me.btnDelParking.BackColor = System.Drawing.Color.Blue
        Me.btnDelParking.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelParking.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelParking.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelParking.Location = New System.Drawing.Point(266, 2)
        Me.btnDelParking.Name = "btnDelParking"
        Me.btnDelParking.Size = New System.Drawing.Size(105, 35)
        Me.btnDelParking.TabIndex = 2
        Me.btnDelParking.Text = "駐車場削除"
        Me.btnDelParking.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelParking.UseVisualStyleBackColor = False
        '
        'btnUpdParking
        '
        Me.btnUpdParking.BackColor = System.Drawing.Color.Blue
        Me.btnUpdParking.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdParking.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdParking.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdParking.Location = New System.Drawing.Point(140, 2)
        Me.btnUpdParking.Name = "btnUpdParking"
        Me.btnUpdParking.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdParking.TabIndex = 1
        Me.btnUpdParking.Text = "駐車場変更"
        Me.btnUpdParking.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdParking.UseVisualStyleBackColor = False
        '
        'btnInsParking
        '
        Me.btnInsParking.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsParking.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsParking.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsParking.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsParking.Location = New System.Drawing.Point(14, 2)
        Me.btnInsParking.Name = "btnInsParking"
        Me.btnInsParking.Size = New System.Drawing.Size(105, 35)
        Me.btnInsParking.TabIndex = 0
        Me.btnInsParking.Text = "駐車場登録"
        Me.btnInsParking.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInsParking.UseVisualStyleBackColor = False
        '
        'LabelParking
        '
        Me.LabelParking.AutoSize = True
        Me.LabelParking.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelParking.Location = New System.Drawing.Point(4, 4)
        Me.LabelParking.Name = "LabelParking"
        Me.LabelParking.Size = New System.Drawing.Size(74, 20)
        Me.LabelParking.TabIndex = 0
        Me.LabelParking.Text = "駐車場一覧"
        '
        'pnlRoom
        '
        Me.pnlRoom.Controls.Add(Me.LabelRoomCnt)
        Me.pnlRoom.Controls.Add(Me.dgvRoomList)
        Me.pnlRoom.Controls.Add(Me.pnlButtonRoom)
        Me.pnlRoom.Controls.Add(Me.LabelRoom)
        Me.pnlRoom.Location = New System.Drawing.Point(590, 4)
        Me.pnlRoom.Name = "pnlRoom"
        Me.pnlRoom.Size = New System.Drawing.Size(617, 291)
        Me.pnlRoom.TabIndex = 13
        '
        'LabelRoomCnt
        '
        Me.LabelRoomCnt.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelRoomCnt.Location = New System.Drawing.Point(28, 48)
        Me.LabelRoomCnt.Name = "LabelRoomCnt"
        Me.LabelRoomCnt.Size = New System.Drawing.Size(69, 20)
        Me.LabelRoomCnt.TabIndex = 105
        Me.LabelRoomCnt.Text = "合計：0件"
        Me.LabelRoomCnt.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvRoomList
        '
        Me.dgvRoomList.AllowUserToAddRows = False
        Me.dgvRoomList.AllowUserToDeleteRows = False
        Me.dgvRoomList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvRoomList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle27.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRoomList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dgvRoomList.ColumnHeadersHeight = 29
        Me.dgvRoomList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvRoomList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colROOM_CLASS_MEI, Me.colROOM_NO, Me.colFLOOR_PLAN_MEI, Me.colROOM_SIZE, Me.colKEIYAKU_STATUS_MEI, Me.colROOM_ID})
        Me.dgvRoomList.EnableHeadersVisualStyles = False
        Me.dgvRoomList.Location = New System.Drawing.Point(28, 74)
        Me.dgvRoomList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvRoomList.MultiSelect = False
        Me.dgvRoomList.Name = "dgvRoomList"
        Me.dgvRoomList.ReadOnly = True
        Me.dgvRoomList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvRoomList.RowHeadersVisible = False
        Me.dgvRoomList.RowHeadersWidth = 51
        Me.dgvRoomList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvRoomList.RowTemplate.Height = 25
        Me.dgvRoomList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRoomList.ShowCellToolTips = False
        Me.dgvRoomList.Size = New System.Drawing.Size(580, 211)
        Me.dgvRoomList.TabIndex = 19
        Me.dgvRoomList.TabStop = False
        '
        'colROOM_CLASS_MEI
        '
        Me.colROOM_CLASS_MEI.DataPropertyName = "ROOM_CLASS_MEI"
        Me.colROOM_CLASS_MEI.HeaderText = "部屋分類"
        Me.colROOM_CLASS_MEI.MaxInputLength = 50
        Me.colROOM_CLASS_MEI.MinimumWidth = 6
        Me.colROOM_CLASS_MEI.Name = "colROOM_CLASS_MEI"
        Me.colROOM_CLASS_MEI.ReadOnly = True
        Me.colROOM_CLASS_MEI.Width = 120
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        DataGridViewCellStyle28.Format = "N0"
        DataGridViewCellStyle28.NullValue = Nothing
        Me.colROOM_NO.DefaultCellStyle = DataGridViewCellStyle28
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MaxInputLength = 16
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colROOM_NO.Width = 120
        '
        'colFLOOR_PLAN_MEI
        '
        Me.colFLOOR_PLAN_MEI.HeaderText = "間取り"
        Me.colFLOOR_PLAN_MEI.MaxInputLength = 50
        Me.colFLOOR_PLAN_MEI.MinimumWidth = 6
        Me.colFLOOR_PLAN_MEI.Name = "colFLOOR_PLAN_MEI"
        Me.colFLOOR_PLAN_MEI.ReadOnly = True
        Me.colFLOOR_PLAN_MEI.Width = 120
        '
        'colROOM_SIZE
        '
        Me.colROOM_SIZE.DataPropertyName = "ROOM_SIZE"
        Me.colROOM_SIZE.HeaderText = "面積 (㎡)"
        Me.colROOM_SIZE.MaxInputLength = 16
        Me.colROOM_SIZE.MinimumWidth = 6
        Me.colROOM_SIZE.Name = "colROOM_SIZE"
        Me.colROOM_SIZE.ReadOnly = True
        Me.colROOM_SIZE.Width = 120
        '
        'colKEIYAKU_STATUS_MEI
        '
        Me.colKEIYAKU_STATUS_MEI.DataPropertyName = "KEIYAKU_STATUS_MEI"
        Me.colKEIYAKU_STATUS_MEI.HeaderText = "状況"
        Me.colKEIYAKU_STATUS_MEI.MaxInputLength = 50
        Me.colKEIYAKU_STATUS_MEI.MinimumWidth = 6
        Me.colKEIYAKU_STATUS_MEI.Name = "colKEIYAKU_STATUS_MEI"
        Me.colKEIYAKU_STATUS_MEI.ReadOnly = True
        Me.colKEIYAKU_STATUS_MEI.Width = 80
        '
        'colROOM_ID
        '
        Me.colROOM_ID.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.MaxInputLength = 9
        Me.colROOM_ID.MinimumWidth = 6
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.ReadOnly = True
        Me.colROOM_ID.Visible = False
        Me.colROOM_ID.Width = 125
        '
        'pnlButtonRoom
        '
        Me.pnlButtonRoom.Controls.Add(Me.btnDelRoom)
        Me.pnlButtonRoom.Controls.Add(Me.btnUpdRoom)
        Me.pnlButtonRoom.Controls.Add(Me.btnInsRoom)
        Me.pnlButtonRoom.Location = New System.Drawing.Point(211, 3)
        Me.pnlButtonRoom.Name = "pnlButtonRoom"
        Me.pnlButtonRoom.Size = New System.Drawing.Size(400, 40)
        Me.pnlButtonRoom.TabIndex = 0
        '
        'btnDelRoom
        '
        Me.btnDelRoom.BackColor = System.Drawing.Color.Blue
        Me.btnDelRoom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelRoom.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelRoom.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelRoom.Location = New System.Drawing.Point(266, 2)
        Me.btnDelRoom.Name = "btnDelRoom"
        Me.btnDelRoom.Size = New System.Drawing.Size(105, 35)
        Me.btnDelRoom.TabIndex = 2
        Me.btnDelRoom.Text = "部屋削除"
        Me.btnDelRoom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelRoom.UseVisualStyleBackColor = False
        '
        'btnUpdRoom
        '
        Me.btnUpdRoom.BackColor = System.Drawing.Color.Blue
        Me.btnUpdRoom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdRoom.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdRoom.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdRoom.Location = New System.Drawing.Point(140, 2)
        Me.btnUpdRoom.Name = "btnUpdRoom"
        Me.btnUpdRoom.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdRoom.TabIndex = 1
        Me.btnUpdRoom.Text = "部屋変更"
        Me.btnUpdRoom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdRoom.UseVisualStyleBackColor = False
        '
        'btnInsRoom
        '
        Me.btnInsRoom.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsRoom.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsRoom.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsRoom.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsRoom.Location = New System.Drawing.Point(14, 2)
        Me.btnInsRoom.Name = "btnInsRoom"
        Me.btnInsRoom.Size = New System.Drawing.Size(105, 35)
        Me.btnInsRoom.TabIndex = 0
        Me.btnInsRoom.Text = "部屋登録"
        Me.btnInsRoom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInsRoom.UseVisualStyleBackColor = False
        '
        'LabelRoom
        '
        Me.LabelRoom.AutoSize = True
        Me.LabelRoom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelRoom.Location = New System.Drawing.Point(3, 4)
        Me.LabelRoom.Name = "LabelRoom"
        Me.LabelRoom.Size = New System.Drawing.Size(61, 20)
        Me.LabelRoom.TabIndex = 0
        Me.LabelRoom.Text = "部屋一覧"
        '
        'txtBIKO
        '
        Me.txtBIKO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBIKO.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBIKO.Location = New System.Drawing.Point(147, 338)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(400, 27)
        Me.txtBIKO.TabIndex = 12
        '
        'LabelBiko
        '
        Me.LabelBiko.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBiko.Location = New System.Drawing.Point(10, 338)
        Me.LabelBiko.Name = "LabelBiko"
        Me.LabelBiko.Size = New System.Drawing.Size(35, 27)
        Me.LabelBiko.TabIndex = 12
        Me.LabelBiko.Text = "備考"
        Me.LabelBiko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbBkClassCD
        '
        Me.cmbBkClassCD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbBkClassCD.FormattingEnabled = True
        Me.cmbBkClassCD.Location = New System.Drawing.Point(147, 304)
        Me.cmbBkClassCD.Name = "cmbBkClassCD"
        Me.cmbBkClassCD.Size = New System.Drawing.Size(133, 28)
        Me.cmbBkClassCD.TabIndex = 11
        '
        'LabelBk_Class_CD
        '
        Me.LabelBk_Class_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBk_Class_CD.Location = New System.Drawing.Point(10, 304)
        Me.LabelBk_Class_CD.Name = "LabelBk_Class_CD"
        Me.LabelBk_Class_CD.Size = New System.Drawing.Size(61, 28)
        Me.LabelBk_Class_CD.TabIndex = 11
        Me.LabelBk_Class_CD.Text = "物件分類"
        Me.LabelBk_Class_CD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbOwnClassCD
        '
        Me.cmbOwnClassCD.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOwnClassCD.FormattingEnabled = True
        Me.cmbOwnClassCD.Location = New System.Drawing.Point(147, 270)
        Me.cmbOwnClassCD.Name = "cmbOwnClassCD"
        Me.cmbOwnClassCD.Size = New System.Drawing.Size(133, 28)
        Me.cmbOwnClassCD.TabIndex = 10
        '
        'LabelOwn_Class_CD
        '
        Me.LabelOwn_Class_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOwn_Class_CD.Location = New System.Drawing.Point(10, 270)
        Me.LabelOwn_Class_CD.Name = "LabelOwn_Class_CD"
        Me.LabelOwn_Class_CD.Size = New System.Drawing.Size(61, 28)
        Me.LabelOwn_Class_CD.TabIndex = 10
        Me.LabelOwn_Class_CD.Text = "所有形態"
        Me.LabelOwn_Class_CD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTANTO_MEI
        '
        Me.lblTANTO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTANTO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTANTO_MEI.Location = New System.Drawing.Point(356, 237)
        Me.lblTANTO_MEI.Name = "lblTANTO_MEI"
        Me.lblTANTO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTANTO_MEI.Size = New System.Drawing.Size(191, 27)
        Me.lblTANTO_MEI.TabIndex = 9
        Me.lblTANTO_MEI.Text = "  "
        Me.lblTANTO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUserSearch
        '
        Me.btnUserSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUserSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUserSearch.Location = New System.Drawing.Point(323, 237)
        Me.btnUserSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUserSearch.Name = "btnUserSearch"
        Me.btnUserSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnUserSearch.TabIndex = 9
        Me.btnUserSearch.Text = "🔍"
        Me.btnUserSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUserSearch.UseVisualStyleBackColor = True
        '
        'LabelTantoID
        '
        Me.LabelTantoID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTantoID.Location = New System.Drawing.Point(10, 237)
        Me.LabelTantoID.Name = "LabelTantoID"
        Me.LabelTantoID.Size = New System.Drawing.Size(48, 27)
        Me.LabelTantoID.TabIndex = 8
        Me.LabelTantoID.Text = "担当者"
        Me.LabelTantoID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_ID
        '
        Me.txtTANTO_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTANTO_ID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTANTO_ID.Location = New System.Drawing.Point(147, 237)
        Me.txtTANTO_ID.MaxLength = 20
        Me.txtTANTO_ID.Name = "txtTANTO_ID"
        Me.txtTANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtTANTO_ID.TabIndex = 8
        '
        'txtADDR3
        '
        Me.txtADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR3.Location = New System.Drawing.Point(147, 204)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR3.TabIndex = 7
        '
        'txtADDR2
        '
        Me.txtADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR2.Location = New System.Drawing.Point(147, 171)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR2.TabIndex = 6
        '
        'txtADDR1
        '
        Me.txtADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR1.Location = New System.Drawing.Point(147, 138)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR1.TabIndex = 5
        '
        'LabelAddr3
        '
        Me.LabelAddr3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr3.Location = New System.Drawing.Point(10, 204)
        Me.LabelAddr3.Name = "LabelAddr3"
        Me.LabelAddr3.Size = New System.Drawing.Size(120, 27)
        Me.LabelAddr3.TabIndex = 7
        Me.LabelAddr3.Text = "住所3(マンション)"
        Me.LabelAddr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAddr2
        '
        Me.LabelAddr2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr2.Location = New System.Drawing.Point(10, 171)
        Me.LabelAddr2.Name = "LabelAddr2"
        Me.LabelAddr2.Size = New System.Drawing.Size(81, 27)
        Me.LabelAddr2.TabIndex = 6
        Me.LabelAddr2.Text = "住所2(番地)"
        Me.LabelAddr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAddr1
        '
        Me.LabelAddr1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr1.Location = New System.Drawing.Point(10, 138)
        Me.LabelAddr1.Name = "LabelAddr1"
        Me.LabelAddr1.Size = New System.Drawing.Size(43, 27)
        Me.LabelAddr1.TabIndex = 5
        Me.LabelAddr1.Text = "住所1"
        Me.LabelAddr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.Location = New System.Drawing.Point(147, 105)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 3
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(253, 105)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 4
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'LabelPostCD
        '
        Me.LabelPostCD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelPostCD.Location = New System.Drawing.Point(10, 105)
        Me.LabelPostCD.Name = "LabelPostCD"
        Me.LabelPostCD.Size = New System.Drawing.Size(61, 27)
        Me.LabelPostCD.TabIndex = 3
        Me.LabelPostCD.Text = "郵便番号"
        Me.LabelPostCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelBukkenMeiKana
        '
        Me.LabelBukkenMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBukkenMeiKana.Location = New System.Drawing.Point(10, 72)
        Me.LabelBukkenMeiKana.Name = "LabelBukkenMeiKana"
        Me.LabelBukkenMeiKana.Size = New System.Drawing.Size(74, 27)
        Me.LabelBukkenMeiKana.TabIndex = 2
        Me.LabelBukkenMeiKana.Text = "物件名カナ"
        Me.LabelBukkenMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_MEI_KANA
        '
        Me.txtBUKKEN_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBUKKEN_MEI_KANA.Location = New System.Drawing.Point(147, 72)
        Me.txtBUKKEN_MEI_KANA.MaxLength = 100
        Me.txtBUKKEN_MEI_KANA.Name = "txtBUKKEN_MEI_KANA"
        Me.txtBUKKEN_MEI_KANA.Size = New System.Drawing.Size(400, 27)
        Me.txtBUKKEN_MEI_KANA.TabIndex = 2
        '
        'LabelBukkenMei
        '
        Me.LabelBukkenMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBukkenMei.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBukkenMei.Location = New System.Drawing.Point(10, 39)
        Me.LabelBukkenMei.Name = "LabelBukkenMei"
        Me.LabelBukkenMei.Size = New System.Drawing.Size(48, 27)
        Me.LabelBukkenMei.TabIndex = 1
        Me.LabelBukkenMei.Text = "物件名"
        Me.LabelBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_MEI
        '
        Me.txtBUKKEN_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBUKKEN_MEI.Location = New System.Drawing.Point(147, 39)
        Me.txtBUKKEN_MEI.MaxLength = 100
        Me.txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        Me.txtBUKKEN_MEI.Size = New System.Drawing.Size(400, 27)
        Me.txtBUKKEN_MEI.TabIndex = 1
        '
        'LabelBukkenNO
        '
        Me.LabelBukkenNO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBukkenNO.ForeColor = System.Drawing.SystemColors.ControlText
        Me.LabelBukkenNO.Location = New System.Drawing.Point(10, 6)
        Me.LabelBukkenNO.Name = "LabelBukkenNO"
        Me.LabelBukkenNO.Size = New System.Drawing.Size(61, 27)
        Me.LabelBukkenNO.TabIndex = 0
        Me.LabelBukkenNO.Text = "物件番号"
        Me.LabelBukkenNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(147, 6)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 0
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.tabKeiyakuSub)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 29)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKeiyaku.Size = New System.Drawing.Size(1212, 567)
        Me.tabKeiyaku.TabIndex = 1
        Me.tabKeiyaku.Text = "契約・重要事項"
        Me.tabKeiyaku.UseVisualStyleBackColor = True
        '
        'tabKeiyakuSub
        '
        Me.tabKeiyakuSub.Controls.Add(Me.tabRentDepositKouza)
        Me.tabKeiyakuSub.Controls.Add(Me.tabBukkenOwn)
        Me.tabKeiyakuSub.Location = New System.Drawing.Point(6, 6)
        Me.tabKeiyakuSub.Name = "tabKeiyakuSub"
        Me.tabKeiyakuSub.SelectedIndex = 0
        Me.tabKeiyakuSub.Size = New System.Drawing.Size(1200, 530)
        Me.tabKeiyakuSub.TabIndex = 0
        '
        'tabRentDepositKouza
        '
        Me.tabRentDepositKouza.Controls.Add(Me.pnlKeiyakuCtlDefault)
        Me.tabRentDepositKouza.Controls.Add(Me.pnlRentDepositKouza)
        Me.tabRentDepositKouza.Location = New System.Drawing.Point(4, 29)
        Me.tabRentDepositKouza.Name = "tabRentDepositKouza"
        Me.tabRentDepositKouza.Padding = New System.Windows.Forms.Padding(3)
        Me.tabRentDepositKouza.Size = New System.Drawing.Size(1192, 497)
        Me.tabRentDepositKouza.TabIndex = 0
        Me.tabRentDepositKouza.Text = "家賃入金口座"
        Me.tabRentDepositKouza.UseVisualStyleBackColor = True
        '
        'pnlKeiyakuCtlDefault
        '
        Me.pnlKeiyakuCtlDefault.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKeiyakuCtlDefault.Controls.Add(Me.cmbSeikyuMonthKbnDef)
        Me.pnlKeiyakuCtlDefault.Controls.Add(Me.LabelSeikyuMonthKbnDef)
        Me.pnlKeiyakuCtlDefault.Controls.Add(Me.LabelKeiyakuCtlDefault)
        Me.pnlKeiyakuCtlDefault.Location = New System.Drawing.Point(615, 3)
        Me.pnlKeiyakuCtlDefault.Name = "pnlKeiyakuCtlDefault"
        Me.pnlKeiyakuCtlDefault.Size = New System.Drawing.Size(550, 90)
        Me.pnlKeiyakuCtlDefault.TabIndex = 1
        Me.pnlKeiyakuCtlDefault.TabStop = True
        '
        'cmbSeikyuMonthKbnDef
        '
        Me.cmbSeikyuMonthKbnDef.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeikyuMonthKbnDef.FormattingEnabled = True
        Me.cmbSeikyuMonthKbnDef.Location = New System.Drawing.Point(234, 34)
        Me.cmbSeikyuMonthKbnDef.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbSeikyuMonthKbnDef.Name = "cmbSeikyuMonthKbnDef"
        Me.cmbSeikyuMonthKbnDef.Size = New System.Drawing.Size(150, 28)
        Me.cmbSeikyuMonthKbnDef.TabIndex = 0
        '
        'LabelSeikyuMonthKbnDef
        '
        Me.LabelSeikyuMonthKbnDef.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelSeikyuMonthKbnDef.Location = New System.Drawing.Point(121, 34)
        Me.LabelSeikyuMonthKbnDef.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelSeikyuMonthKbnDef.Name = "LabelSeikyuMonthKbnDef"
        Me.LabelSeikyuMonthKbnDef.Size = New System.Drawing.Size(100, 28)
        Me.LabelSeikyuMonthKbnDef.TabIndex = 0
        Me.LabelSeikyuMonthKbnDef.Text = "請求月初期値"
        Me.LabelSeikyuMonthKbnDef.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKeiyakuCtlDefault
        '
        Me.LabelKeiyakuCtlDefault.BackColor = System.Drawing.Color.SeaGreen
        Me.LabelKeiyakuCtlDefault.ForeColor = System.Drawing.Color.White
        Me.LabelKeiyakuCtlDefault.Location = New System.Drawing.Point(0, 0)
        Me.LabelKeiyakuCtlDefault.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelKeiyakuCtlDefault.Name = "LabelKeiyakuCtlDefault"
        Me.LabelKeiyakuCtlDefault.Size = New System.Drawing.Size(550, 22)
        Me.LabelKeiyakuCtlDefault.TabIndex = 81
        Me.LabelKeiyakuCtlDefault.Text = "契約管理初期値"
        Me.LabelKeiyakuCtlDefault.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlRentDepositKouza
        '
        Me.pnlRentDepositKouza.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlRentDepositKouza.Controls.Add(Me.pnlKeiyaku)
        Me.pnlRentDepositKouza.Controls.Add(Me.pnlMaituki)
        Me.pnlRentDepositKouza.Controls.Add(Me.LabelRentDepositKouza)
        Me.pnlRentDepositKouza.Controls.Add(Me.grpRent_nyukin_kbn)
        Me.pnlRentDepositKouza.Location = New System.Drawing.Point(6, 3)
        Me.pnlRentDepositKouza.Name = "pnlRentDepositKouza"
        Me.pnlRentDepositKouza.Size = New System.Drawing.Size(550, 475)
        Me.pnlRentDepositKouza.TabIndex = 0
        Me.pnlRentDepositKouza.TabStop = True
        '
        'pnlKeiyaku
        '
        Me.pnlKeiyaku.BackColor = System.Drawing.Color.LightCyan
        Me.pnlKeiyaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKeiyaku.Controls.Add(Me.lblKozameigi2)
        Me.pnlKeiyaku.Controls.Add(Me.Label60)
        Me.pnlKeiyaku.Controls.Add(Me.lblKozabangou2)
        Me.pnlKeiyaku.Controls.Add(Me.Label62)
        Me.pnlKeiyaku.Controls.Add(Me.lblKozashubetsu2)
        Me.pnlKeiyaku.Controls.Add(Me.Label64)
        Me.pnlKeiyaku.Controls.Add(Me.lblShien2)
        Me.pnlKeiyaku.Controls.Add(Me.Label66)
        Me.pnlKeiyaku.Controls.Add(Me.lblKinyu2)
        Me.pnlKeiyaku.Controls.Add(Me.Label68)
        Me.pnlKeiyaku.Controls.Add(Me.cmbNyukin_kouza2)
        Me.pnlKeiyaku.Controls.Add(Me.Label69)
        Me.pnlKeiyaku.Controls.Add(Me.Label70)
        Me.pnlKeiyaku.Location = New System.Drawing.Point(20, 279)
        Me.pnlKeiyaku.Name = "pnlKeiyaku"
        Me.pnlKeiyaku.Size = New System.Drawing.Size(474, 180)
        Me.pnlKeiyaku.TabIndex = 2
        '
        'lblKozameigi2
        '
        Me.lblKozameigi2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozameigi2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozameigi2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozameigi2.Location = New System.Drawing.Point(135, 152)
        Me.lblKozameigi2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozameigi2.Name = "lblKozameigi2"
        Me.lblKozameigi2.Size = New System.Drawing.Size(310, 20)
        Me.lblKozameigi2.TabIndex = 5
        Me.lblKozameigi2.Text = "テスト口座１２３４５"
        '
        'Label60
        '
        Me.Label60.BackColor = System.Drawing.Color.LightCyan
        Me.Label60.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label60.Location = New System.Drawing.Point(30, 152)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(61, 20)
        Me.Label60.TabIndex = 5
        Me.Label60.Text = "口座名義"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKozabangou2
        '
        Me.lblKozabangou2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozabangou2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozabangou2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozabangou2.Location = New System.Drawing.Point(135, 130)
        Me.lblKozabangou2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozabangou2.Name = "lblKozabangou2"
        Me.lblKozabangou2.Size = New System.Drawing.Size(310, 20)
        Me.lblKozabangou2.TabIndex = 4
        Me.lblKozabangou2.Text = "1234567"
        '
        'Label62
        '
        Me.Label62.BackColor = System.Drawing.Color.LightCyan
        Me.Label62.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label62.Location = New System.Drawing.Point(30, 130)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(61, 20)
        Me.Label62.TabIndex = 4
        Me.Label62.Text = "口座番号"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKozashubetsu2
        '
        Me.lblKozashubetsu2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozashubetsu2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozashubetsu2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozashubetsu2.Location = New System.Drawing.Point(135, 108)
        Me.lblKozashubetsu2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozashubetsu2.Name = "lblKozashubetsu2"
        Me.lblKozashubetsu2.Size = New System.Drawing.Size(310, 20)
        Me.lblKozashubetsu2.TabIndex = 3
        Me.lblKozashubetsu2.Text = "普通口座"
        '
        'Label64
        '
        Me.Label64.BackColor = System.Drawing.Color.LightCyan
        Me.Label64.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label64.Location = New System.Drawing.Point(30, 108)
        Me.Label64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(61, 20)
        Me.Label64.TabIndex = 3
        Me.Label64.Text = "口座種別"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShien2
        '
        Me.lblShien2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblShien2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShien2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblShien2.Location = New System.Drawing.Point(135, 86)
        Me.lblShien2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblShien2.Name = "lblShien2"
        Me.lblShien2.Size = New System.Drawing.Size(310, 20)
        Me.lblShien2.TabIndex = 2
        Me.lblShien2.Text = "大名"
        '
        'Label66
        '
        Me.Label66.BackColor = System.Drawing.Color.LightCyan
        Me.Label66.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label66.Location = New System.Drawing.Point(30, 86)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(35, 20)
        Me.Label66.TabIndex = 2
        Me.Label66.Text = "支店"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKinyu2
        '
        Me.lblKinyu2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKinyu2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKinyu2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKinyu2.Location = New System.Drawing.Point(135, 64)
        Me.lblKinyu2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKinyu2.Name = "lblKinyu2"
        Me.lblKinyu2.Size = New System.Drawing.Size(310, 20)
        Me.lblKinyu2.TabIndex = 1
        Me.lblKinyu2.Text = "西日本シティ銀行"
        '
        'Label68
        '
        Me.Label68.BackColor = System.Drawing.Color.LightCyan
        Me.Label68.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label68.Location = New System.Drawing.Point(30, 64)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(61, 20)
        Me.Label68.TabIndex = 1
        Me.Label68.Text = "金融機関"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNyukin_kouza2
        '
        Me.cmbNyukin_kouza2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_kouza2.DropDownWidth = 540
        Me.cmbNyukin_kouza2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbNyukin_kouza2.FormattingEnabled = True
        Me.cmbNyukin_kouza2.Location = New System.Drawing.Point(135, 36)
        Me.cmbNyukin_kouza2.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbNyukin_kouza2.Name = "cmbNyukin_kouza2"
        Me.cmbNyukin_kouza2.Size = New System.Drawing.Size(195, 26)
        Me.cmbNyukin_kouza2.TabIndex = 0
        '
        'Label69
        '
        Me.Label69.BackColor = System.Drawing.Color.LightCyan
        Me.Label69.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label69.Location = New System.Drawing.Point(30, 36)
        Me.Label69.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label69.Name = "Label69"
        Me.Label69.Size = New System.Drawing.Size(87, 26)
        Me.Label69.TabIndex = 0
        Me.Label69.Text = "登録銀行番号"
        Me.Label69.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.AutoSize = True
        Me.Label70.BackColor = System.Drawing.Color.LightCyan
        Me.Label70.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label70.Location = New System.Drawing.Point(8, 7)
        Me.Label70.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(113, 20)
        Me.Label70.TabIndex = 73
        Me.Label70.Text = "契約金の入金口座"
        '
        'pnlMaituki
        '
        Me.pnlMaituki.BackColor = System.Drawing.Color.LightCyan
        Me.pnlMaituki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlMaituki.Controls.Add(Me.lblKozameigi1)
        Me.pnlMaituki.Controls.Add(Me.Label19)
        Me.pnlMaituki.Controls.Add(Me.lblKozabangou1)
        Me.pnlMaituki.Controls.Add(Me.Label18)
        Me.pnlMaituki.Controls.Add(Me.lblKozashubetsu1)
        Me.pnlMaituki.Controls.Add(Me.Label17)
        Me.pnlMaituki.Controls.Add(Me.lblShien1)
        Me.pnlMaituki.Controls.Add(Me.Label16)
        Me.pnlMaituki.Controls.Add(Me.lblKinyu1)
        Me.pnlMaituki.Controls.Add(Me.Label14)
        Me.pnlMaituki.Controls.Add(Me.cmbNyukin_kouza1)
        Me.pnlMaituki.Controls.Add(Me.Label13)
        Me.pnlMaituki.Controls.Add(Me.Label12)
        Me.pnlMaituki.Location = New System.Drawing.Point(20, 95)
        Me.pnlMaituki.Name = "pnlMaituki"
        Me.pnlMaituki.Size = New System.Drawing.Size(474, 180)
        Me.pnlMaituki.TabIndex = 1
        '
        'lblKozameigi1
        '
        Me.lblKozameigi1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozameigi1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozameigi1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozameigi1.Location = New System.Drawing.Point(135, 147)
        Me.lblKozameigi1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozameigi1.Name = "lblKozameigi1"
        Me.lblKozameigi1.Size = New System.Drawing.Size(310, 20)
        Me.lblKozameigi1.TabIndex = 5
        Me.lblKozameigi1.Text = "テスト口座１２３４５"
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.LightCyan
        Me.Label19.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label19.Location = New System.Drawing.Point(30, 147)
        Me.Label19.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 20)
        Me.Label19.TabIndex = 5
        Me.Label19.Text = "口座名義"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKozabangou1
        '
        Me.lblKozabangou1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozabangou1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozabangou1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozabangou1.Location = New System.Drawing.Point(135, 126)
        Me.lblKozabangou1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozabangou1.Name = "lblKozabangou1"
        Me.lblKozabangou1.Size = New System.Drawing.Size(310, 20)
        Me.lblKozabangou1.TabIndex = 4
        Me.lblKozabangou1.Text = "1234567"
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.LightCyan
        Me.Label18.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label18.Location = New System.Drawing.Point(30, 126)
        Me.Label18.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 20)
        Me.Label18.TabIndex = 4
        Me.Label18.Text = "口座番号"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKozashubetsu1
        '
        Me.lblKozashubetsu1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozashubetsu1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozashubetsu1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozashubetsu1.Location = New System.Drawing.Point(135, 105)
        Me.lblKozashubetsu1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozashubetsu1.Name = "lblKozashubetsu1"
        Me.lblKozashubetsu1.Size = New System.Drawing.Size(310, 20)
        Me.lblKozashubetsu1.TabIndex = 3
        Me.lblKozashubetsu1.Text = "普通口座"
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.LightCyan
        Me.Label17.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label17.Location = New System.Drawing.Point(30, 105)
        Me.Label17.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 20)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "口座種別"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShien1
        '
        Me.lblShien1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblShien1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShien1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblShien1.Location = New System.Drawing.Point(135, 84)
        Me.lblShien1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblShien1.Name = "lblShien1"
        Me.lblShien1.Size = New System.Drawing.Size(310, 20)
        Me.lblShien1.TabIndex = 2
        Me.lblShien1.Text = "大名"
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.LightCyan
        Me.Label16.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label16.Location = New System.Drawing.Point(30, 84)
        Me.Label16.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(35, 20)
        Me.Label16.TabIndex = 2
        Me.Label16.Text = "支店"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKinyu1
        '
        Me.lblKinyu1.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKinyu1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKinyu1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKinyu1.Location = New System.Drawing.Point(135, 63)
        Me.lblKinyu1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKinyu1.Name = "lblKinyu1"
        Me.lblKinyu1.Size = New System.Drawing.Size(310, 20)
        Me.lblKinyu1.TabIndex = 1
        Me.lblKinyu1.Text = "西日本シティ銀行"
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.LightCyan
        Me.Label14.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label14.Location = New System.Drawing.Point(30, 63)
        Me.Label14.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 20)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "金融機関"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNyukin_kouza1
        '
        Me.cmbNyukin_kouza1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_kouza1.DropDownWidth = 540
        Me.cmbNyukin_kouza1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbNyukin_kouza1.FormattingEnabled = True
        Me.cmbNyukin_kouza1.Location = New System.Drawing.Point(135, 36)
        Me.cmbNyukin_kouza1.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbNyukin_kouza1.Name = "cmbNyukin_kouza1"
        Me.cmbNyukin_kouza1.Size = New System.Drawing.Size(195, 26)
        Me.cmbNyukin_kouza1.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.LightCyan
        Me.Label13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label13.Location = New System.Drawing.Point(30, 36)
        Me.Label13.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(87, 26)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "登録銀行番号"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.BackColor = System.Drawing.Color.LightCyan
        Me.Label12.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label12.Location = New System.Drawing.Point(8, 7)
        Me.Label12.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(113, 20)
        Me.Label12.TabIndex = 59
        Me.Label12.Text = "毎月分の入金口座"
        '
        'LabelRentDepositKouza
        '
        Me.LabelRentDepositKouza.BackColor = System.Drawing.Color.SeaGreen
        Me.LabelRentDepositKouza.ForeColor = System.Drawing.Color.White
        Me.LabelRentDepositKouza.Location = New System.Drawing.Point(0, 0)
        Me.LabelRentDepositKouza.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelRentDepositKouza.Name = "LabelRentDepositKouza"
        Me.LabelRentDepositKouza.Size = New System.Drawing.Size(550, 22)
        Me.LabelRentDepositKouza.TabIndex = 81
        Me.LabelRentDepositKouza.Text = "家賃入金口座"
        Me.LabelRentDepositKouza.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpRent_nyukin_kbn
        '
        Me.grpRent_nyukin_kbn.Controls.Add(Me.optKobetsu)
        Me.grpRent_nyukin_kbn.Controls.Add(Me.optKyoyu)
        Me.grpRent_nyukin_kbn.Location = New System.Drawing.Point(20, 20)
        Me.grpRent_nyukin_kbn.Margin = New System.Windows.Forms.Padding(2)
        Me.grpRent_nyukin_kbn.Name = "grpRent_nyukin_kbn"
        Me.grpRent_nyukin_kbn.Padding = New System.Windows.Forms.Padding(2)
        Me.grpRent_nyukin_kbn.Size = New System.Drawing.Size(337, 74)
        Me.grpRent_nyukin_kbn.TabIndex = 0
        Me.grpRent_nyukin_kbn.TabStop = False
        '
        'optKobetsu
        '
        Me.optKobetsu.Location = New System.Drawing.Point(8, 42)
        Me.optKobetsu.Margin = New System.Windows.Forms.Padding(2)
        Me.optKobetsu.Name = "optKobetsu"
        Me.optKobetsu.Size = New System.Drawing.Size(317, 23)
        Me.optKobetsu.TabIndex = 1
        Me.optKobetsu.TabStop = True
        Me.optKobetsu.Text = "毎月分と契約金で別々の口座を使用する"
        Me.optKobetsu.UseVisualStyleBackColor = True
        '
        'optKyoyu
        '
        Me.optKyoyu.Checked = True
        Me.optKyoyu.Location = New System.Drawing.Point(8, 16)
        Me.optKyoyu.Margin = New System.Windows.Forms.Padding(2)
        Me.optKyoyu.Name = "optKyoyu"
        Me.optKyoyu.Size = New System.Drawing.Size(317, 23)
        Me.optKyoyu.TabIndex = 0
        Me.optKyoyu.TabStop = True
        Me.optKyoyu.Text = "毎月分と契約金で共通の口座を使用する"
        Me.optKyoyu.UseVisualStyleBackColor = True
        '
        'tabBukkenOwn
        '
        Me.tabBukkenOwn.Controls.Add(Me.dgvBukkenOwnList)
        Me.tabBukkenOwn.Controls.Add(Me.LabelBUKKEN_OWN_HIS)
        Me.tabBukkenOwn.Controls.Add(Me.pnlBukkenOwn)
        Me.tabBukkenOwn.Location = New System.Drawing.Point(4, 29)
        Me.tabBukkenOwn.Name = "tabBukkenOwn"
        Me.tabBukkenOwn.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBukkenOwn.Size = New System.Drawing.Size(1192, 497)
        Me.tabBukkenOwn.TabIndex = 1
        Me.tabBukkenOwn.Text = "貸主・所有者"
        Me.tabBukkenOwn.UseVisualStyleBackColor = True
        '
        'dgvBukkenOwnList
        '
        Me.dgvBukkenOwnList.AllowUserToAddRows = False
        Me.dgvBukkenOwnList.AllowUserToDeleteRows = False
        Me.dgvBukkenOwnList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBukkenOwnList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle29.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle29.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle29.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle29.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle29.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukkenOwnList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle29
        Me.dgvBukkenOwnList.ColumnHeadersHeight = 29
        Me.dgvBukkenOwnList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBukkenOwnList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSEQ_NO, Me.colKARINUSHI_MEI, Me.colOWNER_MEI, Me.colOWN_START_DATE, Me.colOWN_END_DATE})
        Me.dgvBukkenOwnList.EnableHeadersVisualStyles = False
        Me.dgvBukkenOwnList.Location = New System.Drawing.Point(579, 26)
        Me.dgvBukkenOwnList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvBukkenOwnList.MultiSelect = False
        Me.dgvBukkenOwnList.Name = "dgvBukkenOwnList"
        Me.dgvBukkenOwnList.ReadOnly = True
        Me.dgvBukkenOwnList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvBukkenOwnList.RowHeadersVisible = False
        Me.dgvBukkenOwnList.RowHeadersWidth = 51
        Me.dgvBukkenOwnList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvBukkenOwnList.RowTemplate.Height = 25
        Me.dgvBukkenOwnList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukkenOwnList.ShowCellToolTips = False
        Me.dgvBukkenOwnList.Size = New System.Drawing.Size(607, 277)
        Me.dgvBukkenOwnList.TabIndex = 84
        Me.dgvBukkenOwnList.TabStop = False
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "№"
        Me.colSEQ_NO.MaxInputLength = 5
        Me.colSEQ_NO.MinimumWidth = 6
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.ReadOnly = True
        Me.colSEQ_NO.Width = 60
        '
        'colKARINUSHI_MEI
        '
        Me.colKARINUSHI_MEI.DataPropertyName = "KARINUSHI_MEI"
        DataGridViewCellStyle30.Format = "N0"
        DataGridViewCellStyle30.NullValue = Nothing
        Me.colKARINUSHI_MEI.DefaultCellStyle = DataGridViewCellStyle30
        Me.colKARINUSHI_MEI.HeaderText = "貸主"
        Me.colKARINUSHI_MEI.MaxInputLength = 100
        Me.colKARINUSHI_MEI.MinimumWidth = 6
        Me.colKARINUSHI_MEI.Name = "colKARINUSHI_MEI"
        Me.colKARINUSHI_MEI.ReadOnly = True
        Me.colKARINUSHI_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKARINUSHI_MEI.Width = 140
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "所有者"
        Me.colOWNER_MEI.MaxInputLength = 100
        Me.colOWNER_MEI.MinimumWidth = 6
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 140
        '
        'colOWN_START_DATE
        '
        Me.colOWN_START_DATE.DataPropertyName = "OWN_START_DATE"
        Me.colOWN_START_DATE.HeaderText = "所有開始日"
        Me.colOWN_START_DATE.MaxInputLength = 50
        Me.colOWN_START_DATE.MinimumWidth = 6
        Me.colOWN_START_DATE.Name = "colOWN_START_DATE"
        Me.colOWN_START_DATE.ReadOnly = True
        Me.colOWN_START_DATE.Width = 125
        '
        'colOWN_END_DATE
        '
        Me.colOWN_END_DATE.DataPropertyName = "OWN_END_DATE"
        Me.colOWN_END_DATE.HeaderText = "所有終了日"
        Me.colOWN_END_DATE.MaxInputLength = 50
        Me.colOWN_END_DATE.MinimumWidth = 6
        Me.colOWN_END_DATE.Name = "colOWN_END_DATE"
        Me.colOWN_END_DATE.ReadOnly = True
        Me.colOWN_END_DATE.Width = 125
        '
        'LabelBUKKEN_OWN_HIS
        '
        Me.LabelBUKKEN_OWN_HIS.BackColor = System.Drawing.Color.SeaGreen
        Me.LabelBUKKEN_OWN_HIS.ForeColor = System.Drawing.Color.White
        Me.LabelBUKKEN_OWN_HIS.Location = New System.Drawing.Point(579, 3)
        Me.LabelBUKKEN_OWN_HIS.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelBUKKEN_OWN_HIS.Name = "LabelBUKKEN_OWN_HIS"
        Me.LabelBUKKEN_OWN_HIS.Size = New System.Drawing.Size(607, 22)
        Me.LabelBUKKEN_OWN_HIS.TabIndex = 83
        Me.LabelBUKKEN_OWN_HIS.Text = "この物件の所有履歴"
        Me.LabelBUKKEN_OWN_HIS.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlBukkenOwn
        '
        Me.pnlBukkenOwn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBukkenOwn.Controls.Add(Me.btnUpdBukkenOwn)
        Me.pnlBukkenOwn.Controls.Add(Me.txtOWN_END_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelOWN_END_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.txtOWN_START_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelOWN_START_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.lblOWNER_MEI)
        Me.pnlBukkenOwn.Controls.Add(Me.btnOwnerSearch)
        Me.pnlBukkenOwn.Controls.Add(Me.txtOWNER_ID)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelOWNER)
        Me.pnlBukkenOwn.Controls.Add(Me.lblKASHINUSHI_MEI)
        Me.pnlBukkenOwn.Controls.Add(Me.btnOwnerSearch_K)
        Me.pnlBukkenOwn.Controls.Add(Me.txtKASHINUSHI_ID)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelKASHINUSHI)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelBukkenOwn)
        Me.pnlBukkenOwn.Location = New System.Drawing.Point(6, 3)
        Me.pnlBukkenOwn.Name = "pnlBukkenOwn"
        Me.pnlBukkenOwn.Size = New System.Drawing.Size(550, 300)
        Me.pnlBukkenOwn.TabIndex = 0
        '
        'btnUpdBukkenOwn
        '
        Me.btnUpdBukkenOwn.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnUpdBukkenOwn.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdBukkenOwn.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdBukkenOwn.Location = New System.Drawing.Point(8, 233)
        Me.btnUpdBukkenOwn.Name = "btnUpdBukkenOwn"
        Me.btnUpdBukkenOwn.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdBukkenOwn.TabIndex = 6
        Me.btnUpdBukkenOwn.Text = "所有者変更"
        Me.btnUpdBukkenOwn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdBukkenOwn.UseVisualStyleBackColor = False
        '
        'txtOWN_END_DATE
        '
        Me.txtOWN_END_DATE.Enabled = False
        Me.txtOWN_END_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtOWN_END_DATE.Location = New System.Drawing.Point(96, 139)
        Me.txtOWN_END_DATE.Name = "txtOWN_END_DATE"
        Me.txtOWN_END_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtOWN_END_DATE.TabIndex = 5
        Me.txtOWN_END_DATE.Value = Nothing
        '
        'LabelOWN_END_DATE
        '
        Me.LabelOWN_END_DATE.Enabled = False
        Me.LabelOWN_END_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWN_END_DATE.Location = New System.Drawing.Point(8, 139)
        Me.LabelOWN_END_DATE.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelOWN_END_DATE.Name = "LabelOWN_END_DATE"
        Me.LabelOWN_END_DATE.Size = New System.Drawing.Size(91, 27)
        Me.LabelOWN_END_DATE.TabIndex = 5
        Me.LabelOWN_END_DATE.Text = "所有終了日"
        Me.LabelOWN_END_DATE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWN_START_DATE
        '
        Me.txtOWN_START_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtOWN_START_DATE.Location = New System.Drawing.Point(96, 106)
        Me.txtOWN_START_DATE.Name = "txtOWN_START_DATE"
        Me.txtOWN_START_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtOWN_START_DATE.TabIndex = 4
        Me.txtOWN_START_DATE.Value = Nothing
        '
        'LabelOWN_START_DATE
        '
        Me.LabelOWN_START_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWN_START_DATE.Location = New System.Drawing.Point(8, 106)
        Me.LabelOWN_START_DATE.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelOWN_START_DATE.Name = "LabelOWN_START_DATE"
        Me.LabelOWN_START_DATE.Size = New System.Drawing.Size(91, 27)
        Me.LabelOWN_START_DATE.TabIndex = 4
        Me.LabelOWN_START_DATE.Text = "所有開始日"
        Me.LabelOWN_START_DATE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOWNER_MEI
        '
        Me.lblOWNER_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(235, 73)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(302, 27)
        Me.lblOWNER_MEI.TabIndex = 3
        Me.lblOWNER_MEI.Text = "  "
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(202, 73)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 3
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerSearch.UseVisualStyleBackColor = True
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(96, 73)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 2
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelOWNER
        '
        Me.LabelOWNER.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWNER.Location = New System.Drawing.Point(8, 73)
        Me.LabelOWNER.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelOWNER.Name = "LabelOWNER"
        Me.LabelOWNER.Size = New System.Drawing.Size(64, 27)
        Me.LabelOWNER.TabIndex = 2
        Me.LabelOWNER.Text = "所有者"
        Me.LabelOWNER.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKASHINUSHI_MEI
        '
        Me.lblKASHINUSHI_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKASHINUSHI_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKASHINUSHI_MEI.Location = New System.Drawing.Point(235, 40)
        Me.lblKASHINUSHI_MEI.Name = "lblKASHINUSHI_MEI"
        Me.lblKASHINUSHI_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKASHINUSHI_MEI.Size = New System.Drawing.Size(302, 27)
        Me.lblKASHINUSHI_MEI.TabIndex = 1
        '
        'btnOwnerSearch_K
        '
        Me.btnOwnerSearch_K.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch_K.Location = New System.Drawing.Point(202, 40)
        Me.btnOwnerSearch_K.Name = "btnOwnerSearch_K"
        Me.btnOwnerSearch_K.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch_K.TabIndex = 1
        Me.btnOwnerSearch_K.Text = "🔍"
        Me.btnOwnerSearch_K.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerSearch_K.UseVisualStyleBackColor = True
        '
        'txtKASHINUSHI_ID
        '
        Me.txtKASHINUSHI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKASHINUSHI_ID.Location = New System.Drawing.Point(96, 40)
        Me.txtKASHINUSHI_ID.MaxLength = 9
        Me.txtKASHINUSHI_ID.Name = "txtKASHINUSHI_ID"
        Me.txtKASHINUSHI_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKASHINUSHI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKASHINUSHI_ID.TabIndex = 0
        Me.txtKASHINUSHI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelKASHINUSHI
        '
        Me.LabelKASHINUSHI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKASHINUSHI.Location = New System.Drawing.Point(8, 40)
        Me.LabelKASHINUSHI.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelKASHINUSHI.Name = "LabelKASHINUSHI"
        Me.LabelKASHINUSHI.Size = New System.Drawing.Size(64, 27)
        Me.LabelKASHINUSHI.TabIndex = 0
        Me.LabelKASHINUSHI.Text = "貸主"
        Me.LabelKASHINUSHI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelBukkenOwn
        '
        Me.LabelBukkenOwn.BackColor = System.Drawing.Color.SeaGreen
        Me.LabelBukkenOwn.ForeColor = System.Drawing.Color.White
        Me.LabelBukkenOwn.Location = New System.Drawing.Point(0, 0)
        Me.LabelBukkenOwn.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.LabelBukkenOwn.Name = "LabelBukkenOwn"
        Me.LabelBukkenOwn.Size = New System.Drawing.Size(550, 22)
        Me.LabelBukkenOwn.TabIndex = 81
        Me.LabelBukkenOwn.Text = "貸主・所有者情報"
        Me.LabelBukkenOwn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSokin
        '
        Me.tabSokin.Controls.Add(Me.lblSokinLockText)
        Me.tabSokin.Controls.Add(Me.dgvSokinRoleList)
        Me.tabSokin.Controls.Add(Me.pnlButtonSokin)
        Me.tabSokin.Controls.Add(Me.pnlSokinLock)
        Me.tabSokin.Location = New System.Drawing.Point(4, 24)
        Me.tabSokin.Name = "tabSokin"
        Me.tabSokin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSokin.Size = New System.Drawing.Size(1212, 572)
        Me.tabSokin.TabIndex = 2
        Me.tabSokin.Text = "送金ルール"
        Me.tabSokin.UseVisualStyleBackColor = True
        '
        'lblSokinLockText
        '
        Me.lblSokinLockText.AutoSize = True
        Me.lblSokinLockText.Font = New System.Drawing.Font("メイリオ", 14.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSokinLockText.Location = New System.Drawing.Point(300, 250)
        Me.lblSokinLockText.Name = "lblSokinLockText"
        Me.lblSokinLockText.Size = New System.Drawing.Size(183, 28)
        Me.lblSokinLockText.TabIndex = 107
        Me.lblSokinLockText.Text = "※区分所有部件です"
        '
        'dgvSokinRoleList
        '
        Me.dgvSokinRoleList.AllowUserToAddRows = False
        Me.dgvSokinRoleList.AllowUserToDeleteRows = False
        Me.dgvSokinRoleList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSokinRoleList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle31.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle31.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle31.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle31.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinRoleList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle31
        Me.dgvSokinRoleList.ColumnHeadersHeight = 29
        Me.dgvSokinRoleList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSokinRoleList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_SEQ_NO, Me.colSOKIN_OWNER_MEI, Me.colOWN_KIKAN, Me.colKANRI_KEITAI_MEI, Me.colGYOMU_KIKAN, Me.colSOKIN_DATE, Me.colKANRI_FEE})
        Me.dgvSokinRoleList.EnableHeadersVisualStyles = False
        Me.dgvSokinRoleList.Location = New System.Drawing.Point(6, 74)
        Me.dgvSokinRoleList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvSokinRoleList.MultiSelect = False
        Me.dgvSokinRoleList.Name = "dgvSokinRoleList"
        Me.dgvSokinRoleList.ReadOnly = True
        Me.dgvSokinRoleList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvSokinRoleList.RowHeadersVisible = False
        Me.dgvSokinRoleList.RowHeadersWidth = 51
        Me.dgvSokinRoleList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSokinRoleList.RowTemplate.Height = 50
        Me.dgvSokinRoleList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinRoleList.ShowCellToolTips = False
        Me.dgvSokinRoleList.Size = New System.Drawing.Size(930, 400)
        Me.dgvSokinRoleList.TabIndex = 105
        Me.dgvSokinRoleList.TabStop = False
        '
        'colSOKIN_SEQ_NO
        '
        Me.colSOKIN_SEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSOKIN_SEQ_NO.HeaderText = "№"
        Me.colSOKIN_SEQ_NO.MaxInputLength = 5
        Me.colSOKIN_SEQ_NO.MinimumWidth = 6
        Me.colSOKIN_SEQ_NO.Name = "colSOKIN_SEQ_NO"
        Me.colSOKIN_SEQ_NO.ReadOnly = True
        Me.colSOKIN_SEQ_NO.Width = 60
        '
        'colSOKIN_OWNER_MEI
        '
        Me.colSOKIN_OWNER_MEI.DataPropertyName = "OWNER_MEI"
        DataGridViewCellStyle32.Format = "N0"
        DataGridViewCellStyle32.NullValue = Nothing
        Me.colSOKIN_OWNER_MEI.DefaultCellStyle = DataGridViewCellStyle32
        Me.colSOKIN_OWNER_MEI.HeaderText = "家主"
        Me.colSOKIN_OWNER_MEI.MaxInputLength = 100
        Me.colSOKIN_OWNER_MEI.MinimumWidth = 6
        Me.colSOKIN_OWNER_MEI.Name = "colSOKIN_OWNER_MEI"
        Me.colSOKIN_OWNER_MEI.ReadOnly = True
        Me.colSOKIN_OWNER_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSOKIN_OWNER_MEI.Width = 140
        '
        'colOWN_KIKAN
        '
        Me.colOWN_KIKAN.DataPropertyName = "OWN_KIKAN"
        DataGridViewCellStyle33.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOWN_KIKAN.DefaultCellStyle = DataGridViewCellStyle33
        Me.colOWN_KIKAN.HeaderText = "所有期間"
        Me.colOWN_KIKAN.MaxInputLength = 100
        Me.colOWN_KIKAN.MinimumWidth = 6
        Me.colOWN_KIKAN.Name = "colOWN_KIKAN"
        Me.colOWN_KIKAN.ReadOnly = True
        Me.colOWN_KIKAN.Width = 130
        '
        'colKANRI_KEITAI_MEI
        '
        Me.colKANRI_KEITAI_MEI.DataPropertyName = "KANRI_KEITAI_MEI"
        Me.colKANRI_KEITAI_MEI.HeaderText = "管理形態"
        Me.colKANRI_KEITAI_MEI.MaxInputLength = 100
        Me.colKANRI_KEITAI_MEI.MinimumWidth = 6
        Me.colKANRI_KEITAI_MEI.Name = "colKANRI_KEITAI_MEI"
        Me.colKANRI_KEITAI_MEI.ReadOnly = True
        Me.colKANRI_KEITAI_MEI.Width = 125
        '
        'colGYOMU_KIKAN
        '
        Me.colGYOMU_KIKAN.DataPropertyName = "GYOMU_KIKAN"
        DataGridViewCellStyle34.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colGYOMU_KIKAN.DefaultCellStyle = DataGridViewCellStyle34
        Me.colGYOMU_KIKAN.HeaderText = "業務対象期間"
        Me.colGYOMU_KIKAN.MaxInputLength = 100
        Me.colGYOMU_KIKAN.MinimumWidth = 6
        Me.colGYOMU_KIKAN.Name = "colGYOMU_KIKAN"
        Me.colGYOMU_KIKAN.ReadOnly = True
        Me.colGYOMU_KIKAN.Width = 130
        '
        'colSOKIN_DATE
        '
        Me.colSOKIN_DATE.DataPropertyName = "SOKIN_DATE"
        DataGridViewCellStyle35.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSOKIN_DATE.DefaultCellStyle = DataGridViewCellStyle35
        Me.colSOKIN_DATE.HeaderText = "送金日"
        Me.colSOKIN_DATE.MaxInputLength = 50
        Me.colSOKIN_DATE.MinimumWidth = 6
        Me.colSOKIN_DATE.Name = "colSOKIN_DATE"
        Me.colSOKIN_DATE.ReadOnly = True
        Me.colSOKIN_DATE.Width = 140
        '
        'colKANRI_FEE
        '
        Me.colKANRI_FEE.DataPropertyName = "KANRI_FEE"
        Me.colKANRI_FEE.HeaderText = "管理手数料"
        Me.colKANRI_FEE.MaxInputLength = 100
        Me.colKANRI_FEE.MinimumWidth = 6
        Me.colKANRI_FEE.Name = "colKANRI_FEE"
        Me.colKANRI_FEE.ReadOnly = True
        Me.colKANRI_FEE.Width = 180
        '
        'pnlButtonSokin
        '
        Me.pnlButtonSokin.Controls.Add(Me.btnDelSokin)
        Me.pnlButtonSokin.Controls.Add(Me.btnUpdSokin)
        Me.pnlButtonSokin.Controls.Add(Me.btnInsSokin)
        Me.pnlButtonSokin.Location = New System.Drawing.Point(410, 20)
        Me.pnlButtonSokin.Name = "pnlButtonSokin"
        Me.pnlButtonSokin.Size = New System.Drawing.Size(496, 40)
        Me.pnlButtonSokin.TabIndex = 0
        Me.pnlButtonSokin.TabStop = True
        '
        'btnDelSokin
        '
        Me.btnDelSokin.BackColor = System.Drawing.Color.Blue
        Me.btnDelSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelSokin.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelSokin.Location = New System.Drawing.Point(329, 2)
        Me.btnDelSokin.Name = "btnDelSokin"
        Me.btnDelSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnDelSokin.TabIndex = 2
        Me.btnDelSokin.Text = "送金ルール削除"
        Me.btnDelSokin.UseVisualStyleBackColor = False
        '
        'btnUpdSokin
        '
        Me.btnUpdSokin.BackColor = System.Drawing.Color.Blue
        Me.btnUpdSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdSokin.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdSokin.Location = New System.Drawing.Point(173, 2)
        Me.btnUpdSokin.Name = "btnUpdSokin"
        Me.btnUpdSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdSokin.TabIndex = 1
        Me.btnUpdSokin.Text = "送金ルール変更"
        Me.btnUpdSokin.UseVisualStyleBackColor = False
        '
        'btnInsSokin
        '
        Me.btnInsSokin.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsSokin.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsSokin.Location = New System.Drawing.Point(17, 2)
        Me.btnInsSokin.Name = "btnInsSokin"
        Me.btnInsSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnInsSokin.TabIndex = 0
        Me.btnInsSokin.Text = "送金ルール登録"
        Me.btnInsSokin.UseVisualStyleBackColor = False
        '
        'pnlSokinLock
        '
        Me.pnlSokinLock.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSokinLock.Location = New System.Drawing.Point(6, 74)
        Me.pnlSokinLock.Name = "pnlSokinLock"
        Me.pnlSokinLock.Size = New System.Drawing.Size(930, 400)
        Me.pnlSokinLock.TabIndex = 108
        '
        'tabOshirase
        '
        Me.tabOshirase.Controls.Add(Me.grpMokuhyo)
        Me.tabOshirase.Location = New System.Drawing.Point(4, 24)
        Me.tabOshirase.Name = "tabOshirase"
        Me.tabOshirase.Size = New System.Drawing.Size(1212, 572)
        Me.tabOshirase.TabIndex = 3
        Me.tabOshirase.Text = "お知らせ管理"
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
        Me.grpMokuhyo.Controls.Add(Me.txtEMPTY_COUNT_L)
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
        Me.grpMokuhyo.Location = New System.Drawing.Point(3, 3)
        Me.grpMokuhyo.Name = "grpMokuhyo"
        Me.grpMokuhyo.Size = New System.Drawing.Size(781, 210)
        Me.grpMokuhyo.TabIndex = 1
        Me.grpMokuhyo.TabStop = False
        Me.grpMokuhyo.Text = "目標"
        '
        'lblMessage
        '
        Me.lblMessage.Location = New System.Drawing.Point(30, 23)
        Me.lblMessage.Name = "lblMessage"
        Me.lblMessage.Size = New System.Drawing.Size(711, 44)
        Me.lblMessage.TabIndex = 113
        Me.lblMessage.Text = "「お知らせ一覧」画面の各集計表示部・背景色設定用　しきい値" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "「管理情報設定」画面の設定と別に、物件ごとのしきい値を設定できます。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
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
        'pnlBukkenInfo
        '
        Me.pnlBukkenInfo.Controls.Add(Me.txtBukken_id)
        Me.pnlBukkenInfo.Controls.Add(Me.lblBukkenInfo_Bukken_mei)
        Me.pnlBukkenInfo.Controls.Add(Me.txtBukkenInfo_Bukken_no)
        Me.pnlBukkenInfo.Controls.Add(Me.LabelBukkenInfo_BukkenNo)
        Me.pnlBukkenInfo.Location = New System.Drawing.Point(12, 32)
        Me.pnlBukkenInfo.Name = "pnlBukkenInfo"
        Me.pnlBukkenInfo.Size = New System.Drawing.Size(650, 45)
        Me.pnlBukkenInfo.TabIndex = 1
        '
        'txtBukken_id
        '
        Me.txtBukken_id.Location = New System.Drawing.Point(523, 8)
        Me.txtBukken_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBukken_id.MaxLength = 9
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.Size = New System.Drawing.Size(100, 27)
        Me.txtBukken_id.TabIndex = 3
        Me.txtBukken_id.TabStop = False
        Me.txtBukken_id.Visible = False
        '
        'lblBukkenInfo_Bukken_mei
        '
        Me.lblBukkenInfo_Bukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukkenInfo_Bukken_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenInfo_Bukken_mei.Location = New System.Drawing.Point(201, 8)
        Me.lblBukkenInfo_Bukken_mei.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBukkenInfo_Bukken_mei.Name = "lblBukkenInfo_Bukken_mei"
        Me.lblBukkenInfo_Bukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukkenInfo_Bukken_mei.Size = New System.Drawing.Size(320, 28)
        Me.lblBukkenInfo_Bukken_mei.TabIndex = 4
        '
        'txtBukkenInfo_Bukken_no
        '
        Me.txtBukkenInfo_Bukken_no.Enabled = False
        Me.txtBukkenInfo_Bukken_no.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBukkenInfo_Bukken_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenInfo_Bukken_no.Location = New System.Drawing.Point(76, 8)
        Me.txtBukkenInfo_Bukken_no.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBukkenInfo_Bukken_no.MaxLength = 9
        Me.txtBukkenInfo_Bukken_no.Name = "txtBukkenInfo_Bukken_no"
        Me.txtBukkenInfo_Bukken_no.ReadOnly = True
        Me.txtBukkenInfo_Bukken_no.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBukkenInfo_Bukken_no.Size = New System.Drawing.Size(121, 27)
        Me.txtBukkenInfo_Bukken_no.TabIndex = 5
        Me.txtBukkenInfo_Bukken_no.TabStop = False
        '
        'LabelBukkenInfo_BukkenNo
        '
        Me.LabelBukkenInfo_BukkenNo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBukkenInfo_BukkenNo.Location = New System.Drawing.Point(7, 11)
        Me.LabelBukkenInfo_BukkenNo.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelBukkenInfo_BukkenNo.Name = "LabelBukkenInfo_BukkenNo"
        Me.LabelBukkenInfo_BukkenNo.Padding = New System.Windows.Forms.Padding(1)
        Me.LabelBukkenInfo_BukkenNo.Size = New System.Drawing.Size(63, 22)
        Me.LabelBukkenInfo_BukkenNo.TabIndex = 6
        Me.LabelBukkenInfo_BukkenNo.Text = "物件番号"
        Me.LabelBukkenInfo_BukkenNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(999, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(1123, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(668, 46)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 114
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'frmBukkenEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1244, 686)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.pnlBukkenInfo)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmBukkenEnt"
        Me.Text = "物件登録"
        Me.tabMain.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.pnlParking.ResumeLayout(False)
        Me.pnlParking.PerformLayout()
        CType(Me.dgvParkingList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtonParking.ResumeLayout(False)
        Me.pnlRoom.ResumeLayout(False)
        Me.pnlRoom.PerformLayout()
        CType(Me.dgvRoomList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtonRoom.ResumeLayout(False)
        Me.tabKeiyaku.ResumeLayout(False)
        Me.tabKeiyakuSub.ResumeLayout(False)
        Me.tabRentDepositKouza.ResumeLayout(False)
        Me.pnlKeiyakuCtlDefault.ResumeLayout(False)
        Me.pnlRentDepositKouza.ResumeLayout(False)
        Me.pnlKeiyaku.ResumeLayout(False)
        Me.pnlKeiyaku.PerformLayout()
        Me.pnlMaituki.ResumeLayout(False)
        Me.pnlMaituki.PerformLayout()
        Me.grpRent_nyukin_kbn.ResumeLayout(False)
        Me.tabBukkenOwn.ResumeLayout(False)
        CType(Me.dgvBukkenOwnList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBukkenOwn.ResumeLayout(False)
        Me.pnlBukkenOwn.PerformLayout()
        Me.tabSokin.ResumeLayout(False)
        Me.tabSokin.PerformLayout()
        CType(Me.dgvSokinRoleList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlButtonSokin.ResumeLayout(False)
        Me.tabOshirase.ResumeLayout(False)
        Me.grpMokuhyo.ResumeLayout(False)
        Me.grpMokuhyo.PerformLayout()
        Me.pnlBukkenInfo.ResumeLayout(False)
        Me.pnlBukkenInfo.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
