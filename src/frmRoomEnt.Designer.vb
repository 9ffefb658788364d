Partial Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.tabDetail = New System.Windows.Forms.TabControl()
        Me.tabMadori = New System.Windows.Forms.TabPage()
        Me.pnlFloorSize = New System.Windows.Forms.Panel()
        Me.txtFLOOR_COUNT = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTANTO_MEI = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnUserSearch = New System.Windows.Forms.Button()
        Me.txtTANTO_ID = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtROOM_SIZE = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cmbFloorPlan = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbRoomClass = New System.Windows.Forms.ComboBox()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.tabKeiyakujoken = New System.Windows.Forms.TabPage()
        Me.txtKEIYAKU_END_DATE = New REMS.NullableDateTimePicker2()
        Me.lblHOSHO_GYS_MEI = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtHOSHO_DETAIL = New System.Windows.Forms.TextBox()
        Me.btnHosho = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_ID = New System.Windows.Forms.TextBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbKeiyakuClass = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.tabNyukin = New System.Windows.Forms.TabPage()
        Me.dgvKoshin = New REMS.CustomDataGridView()
        Me.cmbKoshin_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKoshin_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKoshin_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKoshin_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKoshin_Tsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtKoshin_Biko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvKeiyaku = New REMS.CustomDataGridView()
        Me.cmbKeiyaku_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbKeiyaku_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyaku_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbKeiyaku_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Tsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkKeiyaku_Azukari = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.cmbKeiyaku_Azukari = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtKeiyaku_Biko = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvMaitsuki = New REMS.CustomDataGridView()
        Me.cmbMaitsuki_Nyukin = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.txtMaitsuki_Seikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbMaitsuki_Zeikubun = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbMaitsuki_Zeiritsu = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.cmbMaitsuki_Seikyutsuki = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.pnlBukkenOwn = New System.Windows.Forms.Panel()
        Me.txtOWN_END_DATE = New REMS.NullableDateTimePicker2()
        Me.txtOWN_START_DATE = New REMS.NullableDateTimePicker2()
        Me.btnUpdRoomOwn = New System.Windows.Forms.Button()
        Me.LabelOWN_END_DATE = New System.Windows.Forms.Label()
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
        Me.dgvRoomOwnList = New System.Windows.Forms.DataGridView()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKARINUSHI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_START_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_END_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.tabSeikyu = New System.Windows.Forms.TabPage()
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
        Me.pnlRmInfo = New System.Windows.Forms.Panel()
        Me.txtRoom_id = New System.Windows.Forms.TextBox()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.lblRmInfo_BukkenMei = New System.Windows.Forms.Label()
        Me.txtRmInfo_RoomNo = New System.Windows.Forms.TextBox()
        Me.txtRmInfo_BukkenNo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout
        Me.tabBase.SuspendLayout
        Me.tabDetail.SuspendLayout
        Me.tabMadori.SuspendLayout
        Me.pnlFloorSize.SuspendLayout
        Me.tabKeiyakujoken.SuspendLayout
        Me.tabNyukin.SuspendLayout
        CType(Me.dgvKoshin,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvKeiyaku,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.dgvMaitsuki,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabKeiyaku.SuspendLayout
        Me.pnlBukkenOwn.SuspendLayout
        CType(Me.dgvRoomOwnList,System.ComponentModel.ISupportInitialize).BeginInit
        Me.tabSeikyu.SuspendLayout
        CType(Me.dgvSokinRoleList,System.ComponentModel.ISupportInitialize).BeginInit
        Me.pnlButtonSokin.SuspendLayout
        Me.pnlRmInfo.SuspendLayout
        Me.SuspendLayout
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(940, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 1
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = false
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1061, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = false
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabKeiyaku)
        Me.tabMain.Controls.Add(Me.tabSeikyu)
        Me.tabMain.Location = New System.Drawing.Point(20, 124)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1150, 535)
        Me.tabMain.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.tabDetail)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1142, 502)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = true
        '
        'tabDetail
        '
        Me.tabDetail.Controls.Add(Me.tabMadori)
        Me.tabDetail.Controls.Add(Me.tabKeiyakujoken)
        Me.tabDetail.Controls.Add(Me.tabNyukin)
        Me.tabDetail.Location = New System.Drawing.Point(6, 5)
        Me.tabDetail.Name = "tabDetail"
        Me.tabDetail.SelectedIndex = 0
        Me.tabDetail.Size = New System.Drawing.Size(1130, 495)
        Me.tabDetail.TabIndex = 0
        '
        'tabMadori
        '
        Me.tabMadori.Controls.Add(Me.pnlFloorSize)
        Me.tabMadori.Location = New System.Drawing.Point(4, 29)
        Me.tabMadori.Name = "tabMadori"
        Me.tabMadori.Padding = New System.Windows.Forms.Padding(3)
        Me.tabMadori.Size = New System.Drawing.Size(1122, 462)
        Me.tabMadori.TabIndex = 0
        Me.tabMadori.Text = "間取り・面積"
        Me.tabMadori.UseVisualStyleBackColor = true
        '
        'pnlFloorSize
        '
        Me.pnlFloorSize.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlFloorSize.Controls.Add(Me.txtFLOOR_COUNT)
        Me.pnlFloorSize.Controls.Add(Me.Label3)
        Me.pnlFloorSize.Controls.Add(Me.lblTANTO_MEI)
        Me.pnlFloorSize.Controls.Add(Me.Label9)
        Me.pnlFloorSize.Controls.Add(Me.btnUserSearch)
        Me.pnlFloorSize.Controls.Add(Me.txtTANTO_ID)
        Me.pnlFloorSize.Controls.Add(Me.Label8)
        Me.pnlFloorSize.Controls.Add(Me.txtROOM_SIZE)
        Me.pnlFloorSize.Controls.Add(Me.Label7)
        Me.pnlFloorSize.Controls.Add(Me.cmbFloorPlan)
        Me.pnlFloorSize.Controls.Add(Me.Label6)
        Me.pnlFloorSize.Controls.Add(Me.cmbRoomClass)
        Me.pnlFloorSize.Controls.Add(Me.txtROOM_NO)
        Me.pnlFloorSize.Controls.Add(Me.Label5)
        Me.pnlFloorSize.Location = New System.Drawing.Point(6, 6)
        Me.pnlFloorSize.Name = "pnlFloorSize"
        Me.pnlFloorSize.Size = New System.Drawing.Size(620, 250)
        Me.pnlFloorSize.TabIndex = 0
        '
        'txtFLOOR_COUNT
        '
        Me.txtFLOOR_COUNT.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFLOOR_COUNT.Location = New System.Drawing.Point(96, 78)
        Me.txtFLOOR_COUNT.MaxLength = 4
        Me.txtFLOOR_COUNT.Name = "txtFLOOR_COUNT"
        Me.txtFLOOR_COUNT.Size = New System.Drawing.Size(133, 27)
        Me.txtFLOOR_COUNT.TabIndex = 2
        Me.txtFLOOR_COUNT.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(235, 111)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(22, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "㎡"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTANTO_MEI
        '
        Me.lblTANTO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTANTO_MEI.Location = New System.Drawing.Point(305, 182)
        Me.lblTANTO_MEI.Name = "lblTANTO_MEI"
        Me.lblTANTO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTANTO_MEI.Size = New System.Drawing.Size(280, 27)
        Me.lblTANTO_MEI.TabIndex = 6
        Me.lblTANTO_MEI.Text = "担当者名"
        Me.lblTANTO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(16, 182)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 27)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "担当者"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnUserSearch
        '
        Me.btnUserSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUserSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUserSearch.Location = New System.Drawing.Point(272, 182)
        Me.btnUserSearch.Name = "btnUserSearch"
        Me.btnUserSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnUserSearch.TabIndex = 6
        Me.btnUserSearch.Text = "🔍"
        Me.btnUserSearch.UseVisualStyleBackColor = true
        '
        'txtTANTO_ID
        '
        Me.txtTANTO_ID.Location = New System.Drawing.Point(96, 182)
        Me.txtTANTO_ID.MaxLength = 20
        Me.txtTANTO_ID.Name = "txtTANTO_ID"
        Me.txtTANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtTANTO_ID.TabIndex = 5
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(16, 111)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(35, 27)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "面積"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_SIZE
        '
        Me.txtROOM_SIZE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtROOM_SIZE.Location = New System.Drawing.Point(96, 111)
        Me.txtROOM_SIZE.MaxLength = 16
        Me.txtROOM_SIZE.Name = "txtROOM_SIZE"
        Me.txtROOM_SIZE.Size = New System.Drawing.Size(133, 27)
        Me.txtROOM_SIZE.TabIndex = 4
        Me.txtROOM_SIZE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(16, 78)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 27)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "間取り"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFloorPlan
        '
        Me.cmbFloorPlan.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFloorPlan.FormattingEnabled = true
        Me.cmbFloorPlan.Location = New System.Drawing.Point(234, 77)
        Me.cmbFloorPlan.Name = "cmbFloorPlan"
        Me.cmbFloorPlan.Size = New System.Drawing.Size(70, 28)
        Me.cmbFloorPlan.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(16, 44)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 28)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "部屋分類"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbRoomClass
        '
        Me.cmbRoomClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRoomClass.FormattingEnabled = true
        Me.cmbRoomClass.Location = New System.Drawing.Point(96, 44)
        Me.cmbRoomClass.Name = "cmbRoomClass"
        Me.cmbRoomClass.Size = New System.Drawing.Size(133, 28)
        Me.cmbRoomClass.TabIndex = 1
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(96, 11)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(133, 27)
        Me.txtROOM_NO.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 11)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "部屋番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKeiyakujoken
        '
        Me.tabKeiyakujoken.Controls.Add(Me.txtKEIYAKU_END_DATE)
        Me.tabKeiyakujoken.Controls.Add(Me.lblHOSHO_GYS_MEI)
        Me.tabKeiyakujoken.Controls.Add(Me.Label15)
        Me.tabKeiyakujoken.Controls.Add(Me.txtHOSHO_DETAIL)
        Me.tabKeiyakujoken.Controls.Add(Me.btnHosho)
        Me.tabKeiyakujoken.Controls.Add(Me.Label14)
        Me.tabKeiyakujoken.Controls.Add(Me.txtHOSHO_GYS_ID)
        Me.tabKeiyakujoken.Controls.Add(Me.Label13)
        Me.tabKeiyakujoken.Controls.Add(Me.Label12)
        Me.tabKeiyakujoken.Controls.Add(Me.cmbKeiyakuClass)
        Me.tabKeiyakujoken.Controls.Add(Me.Label11)
        Me.tabKeiyakujoken.Controls.Add(Me.Label10)
        Me.tabKeiyakujoken.Location = New System.Drawing.Point(4, 24)
        Me.tabKeiyakujoken.Name = "tabKeiyakujoken"
        Me.tabKeiyakujoken.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKeiyakujoken.Size = New System.Drawing.Size(1122, 467)
        Me.tabKeiyakujoken.TabIndex = 1
        Me.tabKeiyakujoken.Text = "契約条件"
        Me.tabKeiyakujoken.UseVisualStyleBackColor = true
        '
        'txtKEIYAKU_END_DATE
        '
        Me.txtKEIYAKU_END_DATE.CustomFormat = ""
        Me.txtKEIYAKU_END_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKEIYAKU_END_DATE.Location = New System.Drawing.Point(110, 64)
        Me.txtKEIYAKU_END_DATE.Name = "txtKEIYAKU_END_DATE"
        Me.txtKEIYAKU_END_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtKEIYAKU_END_DATE.TabIndex = 1
        Me.txtKEIYAKU_END_DATE.Value = Nothing
        '
        'lblHOSHO_GYS_MEI
        '
        Me.lblHOSHO_GYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHOSHO_GYS_MEI.Location = New System.Drawing.Point(249, 135)
        Me.lblHOSHO_GYS_MEI.Name = "lblHOSHO_GYS_MEI"
        Me.lblHOSHO_GYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHOSHO_GYS_MEI.Size = New System.Drawing.Size(300, 27)
        Me.lblHOSHO_GYS_MEI.TabIndex = 3
        Me.lblHOSHO_GYS_MEI.Text = "保証会社名"
        Me.lblHOSHO_GYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(30, 168)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(61, 27)
        Me.Label15.TabIndex = 4
        Me.Label15.Text = "保証内容"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_DETAIL
        '
        Me.txtHOSHO_DETAIL.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtHOSHO_DETAIL.Location = New System.Drawing.Point(110, 168)
        Me.txtHOSHO_DETAIL.MaxLength = 100
        Me.txtHOSHO_DETAIL.Name = "txtHOSHO_DETAIL"
        Me.txtHOSHO_DETAIL.Size = New System.Drawing.Size(640, 27)
        Me.txtHOSHO_DETAIL.TabIndex = 4
        '
        'btnHosho
        '
        Me.btnHosho.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHosho.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnHosho.Location = New System.Drawing.Point(216, 135)
        Me.btnHosho.Name = "btnHosho"
        Me.btnHosho.Size = New System.Drawing.Size(27, 27)
        Me.btnHosho.TabIndex = 3
        Me.btnHosho.Text = "🔍"
        Me.btnHosho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHosho.UseVisualStyleBackColor = true
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(30, 135)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 27)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "保証会社"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_ID
        '
        Me.txtHOSHO_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHOSHO_GYS_ID.Location = New System.Drawing.Point(110, 135)
        Me.txtHOSHO_GYS_ID.MaxLength = 9
        Me.txtHOSHO_GYS_ID.Name = "txtHOSHO_GYS_ID"
        Me.txtHOSHO_GYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtHOSHO_GYS_ID.TabIndex = 2
        Me.txtHOSHO_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(30, 64)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(61, 27)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "期限指定"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(30, 28)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 28)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "契約分類"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKeiyakuClass
        '
        Me.cmbKeiyakuClass.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyakuClass.FormattingEnabled = true
        Me.cmbKeiyakuClass.Location = New System.Drawing.Point(110, 28)
        Me.cmbKeiyakuClass.Name = "cmbKeiyakuClass"
        Me.cmbKeiyakuClass.Size = New System.Drawing.Size(150, 28)
        Me.cmbKeiyakuClass.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.SeaGreen
        Me.Label11.ForeColor = System.Drawing.Color.White
        Me.Label11.Location = New System.Drawing.Point(0, 110)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(750, 22)
        Me.Label11.TabIndex = 108
        Me.Label11.Text = "家賃保証会社"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.SeaGreen
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(0, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(750, 22)
        Me.Label10.TabIndex = 107
        Me.Label10.Text = "契約期間"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabNyukin
        '
        Me.tabNyukin.Controls.Add(Me.dgvKoshin)
        Me.tabNyukin.Controls.Add(Me.dgvKeiyaku)
        Me.tabNyukin.Controls.Add(Me.dgvMaitsuki)
        Me.tabNyukin.Controls.Add(Me.Label19)
        Me.tabNyukin.Controls.Add(Me.Label18)
        Me.tabNyukin.Controls.Add(Me.Label17)
        Me.tabNyukin.Location = New System.Drawing.Point(4, 24)
        Me.tabNyukin.Name = "tabNyukin"
        Me.tabNyukin.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNyukin.Size = New System.Drawing.Size(1122, 467)
        Me.tabNyukin.TabIndex = 2
        Me.tabNyukin.Text = "入金項目"
        Me.tabNyukin.UseVisualStyleBackColor = true
        '
        'dgvKoshin
        '
        Me.dgvKoshin.AllowUserToResizeRows = false
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKoshin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKoshin.ColumnHeadersHeight = 29
        Me.dgvKoshin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKoshin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKoshin_Nyukin, Me.txtKoshin_Seikyugaku, Me.cmbKoshin_Zeikubun, Me.cmbKoshin_Zeiritsu, Me.cmbKoshin_Seikyutsuki, Me.txtKoshin_Tsuki, Me.txtKoshin_Biko})
        Me.dgvKoshin.EnableHeadersVisualStyles = false
        Me.dgvKoshin.Location = New System.Drawing.Point(30, 321)
        Me.dgvKoshin.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKoshin.Name = "dgvKoshin"
        Me.dgvKoshin.RowHeadersWidth = 30
        Me.dgvKoshin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKoshin.RowTemplate.Height = 29
        Me.dgvKoshin.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKoshin.Size = New System.Drawing.Size(940, 131)
        Me.dgvKoshin.TabIndex = 14
        Me.dgvKoshin.TabStop = false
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
        'txtKoshin_Seikyugaku
        '
        Me.txtKoshin_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.txtKoshin_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle5
        Me.txtKoshin_Seikyugaku.HeaderText = "請求額"
        Me.txtKoshin_Seikyugaku.MaxInputLength = 9
        Me.txtKoshin_Seikyugaku.MinimumWidth = 6
        Me.txtKoshin_Seikyugaku.Name = "txtKoshin_Seikyugaku"
        Me.txtKoshin_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Seikyugaku.Width = 125
        '
        'cmbKoshin_Zeikubun
        '
        Me.cmbKoshin_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Zeikubun.HeaderText = "税区分"
        Me.cmbKoshin_Zeikubun.MinimumWidth = 6
        Me.cmbKoshin_Zeikubun.Name = "cmbKoshin_Zeikubun"
        Me.cmbKoshin_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Zeikubun.Width = 80
        '
        'cmbKoshin_Zeiritsu
        '
        Me.cmbKoshin_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Zeiritsu.HeaderText = "税率"
        Me.cmbKoshin_Zeiritsu.MinimumWidth = 6
        Me.cmbKoshin_Zeiritsu.Name = "cmbKoshin_Zeiritsu"
        Me.cmbKoshin_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Zeiritsu.Width = 80
        '
        'cmbKoshin_Seikyutsuki
        '
        Me.cmbKoshin_Seikyutsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Seikyutsuki.HeaderText = "請求月"
        Me.cmbKoshin_Seikyutsuki.MinimumWidth = 6
        Me.cmbKoshin_Seikyutsuki.Name = "cmbKoshin_Seikyutsuki"
        Me.cmbKoshin_Seikyutsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Seikyutsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cmbKoshin_Seikyutsuki.Width = 80
        '
        'txtKoshin_Tsuki
        '
        Me.txtKoshin_Tsuki.HeaderText = "月数"
        Me.txtKoshin_Tsuki.MaxInputLength = 3
        Me.txtKoshin_Tsuki.MinimumWidth = 8
        Me.txtKoshin_Tsuki.Name = "txtKoshin_Tsuki"
        Me.txtKoshin_Tsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Tsuki.Width = 80
        '
        'txtKoshin_Biko
        '
        Me.txtKoshin_Biko.HeaderText = "備考"
        Me.txtKoshin_Biko.MaxInputLength = 100
        Me.txtKoshin_Biko.MinimumWidth = 6
        Me.txtKoshin_Biko.Name = "txtKoshin_Biko"
        Me.txtKoshin_Biko.Width = 300
        '
        'dgvKeiyaku
        '
        Me.dgvKeiyaku.AllowUserToResizeColumns = false
        Me.dgvKeiyaku.AllowUserToResizeRows = false
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvKeiyaku.ColumnHeadersHeight = 29
        Me.dgvKeiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyaku_Nyukin, Me.txtKeiyaku_Seikyugaku, Me.cmbKeiyaku_Zeikubun, Me.cmbKeiyaku_Zeiritsu, Me.cmbKeiyaku_Seikyutsuki, Me.txtKeiyaku_Tsuki, Me.chkKeiyaku_Azukari, Me.cmbKeiyaku_Azukari, Me.txtKeiyaku_Biko})
        Me.dgvKeiyaku.EnableHeadersVisualStyles = false
        Me.dgvKeiyaku.Location = New System.Drawing.Point(30, 177)
        Me.dgvKeiyaku.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyaku.Name = "dgvKeiyaku"
        Me.dgvKeiyaku.RowHeadersWidth = 30
        Me.dgvKeiyaku.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyaku.RowTemplate.Height = 29
        Me.dgvKeiyaku.Size = New System.Drawing.Size(1070, 120)
        Me.dgvKeiyaku.TabIndex = 13
        Me.dgvKeiyaku.TabStop = false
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
        'txtKeiyaku_Seikyugaku
        '
        Me.txtKeiyaku_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.txtKeiyaku_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle8
        Me.txtKeiyaku_Seikyugaku.HeaderText = "請求額"
        Me.txtKeiyaku_Seikyugaku.MaxInputLength = 9
        Me.txtKeiyaku_Seikyugaku.MinimumWidth = 6
        Me.txtKeiyaku_Seikyugaku.Name = "txtKeiyaku_Seikyugaku"
        Me.txtKeiyaku_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Seikyugaku.Width = 125
        '
        'cmbKeiyaku_Zeikubun
        '
        Me.cmbKeiyaku_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Zeikubun.HeaderText = "税区分"
        Me.cmbKeiyaku_Zeikubun.MinimumWidth = 6
        Me.cmbKeiyaku_Zeikubun.Name = "cmbKeiyaku_Zeikubun"
        Me.cmbKeiyaku_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Zeikubun.Width = 80
        '
        'cmbKeiyaku_Zeiritsu
        '
        Me.cmbKeiyaku_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Zeiritsu.HeaderText = "税率"
        Me.cmbKeiyaku_Zeiritsu.MinimumWidth = 6
        Me.cmbKeiyaku_Zeiritsu.Name = "cmbKeiyaku_Zeiritsu"
        Me.cmbKeiyaku_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Zeiritsu.Width = 80
        '
        'cmbKeiyaku_Seikyutsuki
        '
        Me.cmbKeiyaku_Seikyutsuki.HeaderText = "請求月"
        Me.cmbKeiyaku_Seikyutsuki.MinimumWidth = 8
        Me.cmbKeiyaku_Seikyutsuki.Name = "cmbKeiyaku_Seikyutsuki"
        Me.cmbKeiyaku_Seikyutsuki.Width = 80
        '
        'txtKeiyaku_Tsuki
        '
        Me.txtKeiyaku_Tsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtKeiyaku_Tsuki.HeaderText = "月数"
        Me.txtKeiyaku_Tsuki.MaxInputLength = 3
        Me.txtKeiyaku_Tsuki.MinimumWidth = 6
        Me.txtKeiyaku_Tsuki.Name = "txtKeiyaku_Tsuki"
        Me.txtKeiyaku_Tsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Tsuki.Width = 60
        '
        'chkKeiyaku_Azukari
        '
        Me.chkKeiyaku_Azukari.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKeiyaku_Azukari.HeaderText = "預り対象"
        Me.chkKeiyaku_Azukari.MinimumWidth = 6
        Me.chkKeiyaku_Azukari.Name = "chkKeiyaku_Azukari"
        Me.chkKeiyaku_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKeiyaku_Azukari.Width = 70
        '
        'cmbKeiyaku_Azukari
        '
        Me.cmbKeiyaku_Azukari.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Azukari.HeaderText = "預り区分"
        Me.cmbKeiyaku_Azukari.MinimumWidth = 6
        Me.cmbKeiyaku_Azukari.Name = "cmbKeiyaku_Azukari"
        Me.cmbKeiyaku_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Azukari.Width = 80
        '
        'txtKeiyaku_Biko
        '
        Me.txtKeiyaku_Biko.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtKeiyaku_Biko.HeaderText = "備考"
        Me.txtKeiyaku_Biko.MaxInputLength = 100
        Me.txtKeiyaku_Biko.MinimumWidth = 6
        Me.txtKeiyaku_Biko.Name = "txtKeiyaku_Biko"
        Me.txtKeiyaku_Biko.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Biko.Width = 300
        '
        'dgvMaitsuki
        '
        Me.dgvMaitsuki.AllowUserToResizeColumns = false
        Me.dgvMaitsuki.AllowUserToResizeRows = false
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMaitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvMaitsuki.ColumnHeadersHeight = 29
        Me.dgvMaitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMaitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbMaitsuki_Nyukin, Me.txtMaitsuki_Seikyugaku, Me.cmbMaitsuki_Zeikubun, Me.cmbMaitsuki_Zeiritsu, Me.cmbMaitsuki_Seikyutsuki})
        Me.dgvMaitsuki.EnableHeadersVisualStyles = false
        Me.dgvMaitsuki.Location = New System.Drawing.Point(30, 24)
        Me.dgvMaitsuki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvMaitsuki.Name = "dgvMaitsuki"
        Me.dgvMaitsuki.RowHeadersWidth = 30
        Me.dgvMaitsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaitsuki.RowTemplate.Height = 29
        Me.dgvMaitsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMaitsuki.Size = New System.Drawing.Size(560, 130)
        Me.dgvMaitsuki.TabIndex = 12
        Me.dgvMaitsuki.TabStop = false
        '
        'cmbMaitsuki_Nyukin
        '
        Me.cmbMaitsuki_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Nyukin.DropDownWidth = 180
        Me.cmbMaitsuki_Nyukin.HeaderText = "入金項目"
        Me.cmbMaitsuki_Nyukin.MinimumWidth = 6
        Me.cmbMaitsuki_Nyukin.Name = "cmbMaitsuki_Nyukin"
        Me.cmbMaitsuki_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cmbMaitsuki_Nyukin.Width = 125
        '
        'txtMaitsuki_Seikyugaku
        '
        Me.txtMaitsuki_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N0"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.txtMaitsuki_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle11
        Me.txtMaitsuki_Seikyugaku.HeaderText = "請求額"
        Me.txtMaitsuki_Seikyugaku.MaxInputLength = 9
        Me.txtMaitsuki_Seikyugaku.MinimumWidth = 6
        Me.txtMaitsuki_Seikyugaku.Name = "txtMaitsuki_Seikyugaku"
        Me.txtMaitsuki_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.txtMaitsuki_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Seikyugaku.Width = 125
        '
        'cmbMaitsuki_Zeikubun
        '
        Me.cmbMaitsuki_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Zeikubun.HeaderText = "税区分"
        Me.cmbMaitsuki_Zeikubun.MinimumWidth = 6
        Me.cmbMaitsuki_Zeikubun.Name = "cmbMaitsuki_Zeikubun"
        Me.cmbMaitsuki_Zeikubun.Width = 80
        '
        'cmbMaitsuki_Zeiritsu
        '
        Me.cmbMaitsuki_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Zeiritsu.HeaderText = "税率"
        Me.cmbMaitsuki_Zeiritsu.MinimumWidth = 6
        Me.cmbMaitsuki_Zeiritsu.Name = "cmbMaitsuki_Zeiritsu"
        Me.cmbMaitsuki_Zeiritsu.Width = 80
        '
        'cmbMaitsuki_Seikyutsuki
        '
        Me.cmbMaitsuki_Seikyutsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Seikyutsuki.HeaderText = "請求月"
        Me.cmbMaitsuki_Seikyutsuki.MinimumWidth = 6
        Me.cmbMaitsuki_Seikyutsuki.Name = "cmbMaitsuki_Seikyutsuki"
        Me.cmbMaitsuki_Seikyutsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.cmbMaitsuki_Seikyutsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.cmbMaitsuki_Seikyutsuki.Width = 80
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.SeaGreen
        Me.Label19.ForeColor = System.Drawing.Color.White
        Me.Label19.Location = New System.Drawing.Point(0, 299)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(1120, 22)
        Me.Label19.TabIndex = 110
        Me.Label19.Text = "更新時"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.SeaGreen
        Me.Label18.ForeColor = System.Drawing.Color.White
        Me.Label18.Location = New System.Drawing.Point(0, 156)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(1120, 22)
        Me.Label18.TabIndex = 109
        Me.Label18.Text = "契約時"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.SeaGreen
        Me.Label17.ForeColor = System.Drawing.Color.White
        Me.Label17.Location = New System.Drawing.Point(0, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(1120, 22)
        Me.Label17.TabIndex = 108
        Me.Label17.Text = "毎月"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.pnlBukkenOwn)
        Me.tabKeiyaku.Controls.Add(Me.dgvRoomOwnList)
        Me.tabKeiyaku.Controls.Add(Me.Label21)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 29)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKeiyaku.Size = New System.Drawing.Size(1142, 502)
        Me.tabKeiyaku.TabIndex = 1
        Me.tabKeiyaku.Text = "契約・重要事項"
        Me.tabKeiyaku.UseVisualStyleBackColor = true
        '
        'pnlBukkenOwn
        '
        Me.pnlBukkenOwn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlBukkenOwn.Controls.Add(Me.txtOWN_END_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.txtOWN_START_DATE)
        Me.pnlBukkenOwn.Controls.Add(Me.btnUpdRoomOwn)
        Me.pnlBukkenOwn.Controls.Add(Me.LabelOWN_END_DATE)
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
        Me.pnlBukkenOwn.Location = New System.Drawing.Point(3, 3)
        Me.pnlBukkenOwn.Name = "pnlBukkenOwn"
        Me.pnlBukkenOwn.Size = New System.Drawing.Size(550, 300)
        Me.pnlBukkenOwn.TabIndex = 0
        Me.pnlBukkenOwn.TabStop = true
        '
        'txtOWN_END_DATE
        '
        Me.txtOWN_END_DATE.Enabled = false
        Me.txtOWN_END_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtOWN_END_DATE.Location = New System.Drawing.Point(96, 141)
        Me.txtOWN_END_DATE.Name = "txtOWN_END_DATE"
        Me.txtOWN_END_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtOWN_END_DATE.TabIndex = 5
        Me.txtOWN_END_DATE.Value = Nothing
        '
        'txtOWN_START_DATE
        '
        Me.txtOWN_START_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtOWN_START_DATE.Location = New System.Drawing.Point(96, 108)
        Me.txtOWN_START_DATE.Name = "txtOWN_START_DATE"
        Me.txtOWN_START_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtOWN_START_DATE.TabIndex = 4
        Me.txtOWN_START_DATE.Value = Nothing
        '
        'btnUpdRoomOwn
        '
        Me.btnUpdRoomOwn.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnUpdRoomOwn.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdRoomOwn.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdRoomOwn.Location = New System.Drawing.Point(8, 233)
        Me.btnUpdRoomOwn.Name = "btnUpdRoomOwn"
        Me.btnUpdRoomOwn.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdRoomOwn.TabIndex = 6
        Me.btnUpdRoomOwn.Text = "所有者変更"
        Me.btnUpdRoomOwn.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdRoomOwn.UseVisualStyleBackColor = false
        '
        'LabelOWN_END_DATE
        '
        Me.LabelOWN_END_DATE.Enabled = false
        Me.LabelOWN_END_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWN_END_DATE.Location = New System.Drawing.Point(8, 141)
        Me.LabelOWN_END_DATE.Margin = New System.Windows.Forms.Padding(0)
        Me.LabelOWN_END_DATE.Name = "LabelOWN_END_DATE"
        Me.LabelOWN_END_DATE.Size = New System.Drawing.Size(91, 27)
        Me.LabelOWN_END_DATE.TabIndex = 5
        Me.LabelOWN_END_DATE.Text = "所有終了日"
        Me.LabelOWN_END_DATE.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelOWN_START_DATE
        '
        Me.LabelOWN_START_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWN_START_DATE.Location = New System.Drawing.Point(8, 108)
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
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(235, 74)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(302, 27)
        Me.lblOWNER_MEI.TabIndex = 3
        Me.lblOWNER_MEI.Text = "  "
        Me.lblOWNER_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(202, 74)
        Me.btnOwnerSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 3
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerSearch.UseVisualStyleBackColor = true
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(96, 74)
        Me.txtOWNER_ID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 2
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'LabelOWNER
        '
        Me.LabelOWNER.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelOWNER.Location = New System.Drawing.Point(8, 74)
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
        Me.lblKASHINUSHI_MEI.Margin = New System.Windows.Forms.Padding(3)
        Me.lblKASHINUSHI_MEI.Name = "lblKASHINUSHI_MEI"
        Me.lblKASHINUSHI_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKASHINUSHI_MEI.Size = New System.Drawing.Size(302, 27)
        Me.lblKASHINUSHI_MEI.TabIndex = 1
        Me.lblKASHINUSHI_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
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
        Me.btnOwnerSearch_K.UseVisualStyleBackColor = true
        '
        'txtKASHINUSHI_ID
        '
        Me.txtKASHINUSHI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKASHINUSHI_ID.Location = New System.Drawing.Point(96, 40)
        Me.txtKASHINUSHI_ID.MaxLength = 9
        Me.txtKASHINUSHI_ID.Name = "txtKASHINUSHI_ID"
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
        'dgvRoomOwnList
        '
        Me.dgvRoomOwnList.AllowUserToAddRows = false
        Me.dgvRoomOwnList.AllowUserToDeleteRows = false
        Me.dgvRoomOwnList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvRoomOwnList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle19.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle19.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle19.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle19.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvRoomOwnList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle19
        Me.dgvRoomOwnList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvRoomOwnList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSEQ_NO, Me.colKARINUSHI_MEI, Me.colOWNER_MEI, Me.colOWN_START_DATE, Me.colOWN_END_DATE})
        Me.dgvRoomOwnList.EnableHeadersVisualStyles = false
        Me.dgvRoomOwnList.Location = New System.Drawing.Point(566, 26)
        Me.dgvRoomOwnList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvRoomOwnList.MultiSelect = false
        Me.dgvRoomOwnList.Name = "dgvRoomOwnList"
        Me.dgvRoomOwnList.ReadOnly = true
        Me.dgvRoomOwnList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvRoomOwnList.RowHeadersVisible = false
        Me.dgvRoomOwnList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvRoomOwnList.RowTemplate.Height = 25
        Me.dgvRoomOwnList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvRoomOwnList.ShowCellToolTips = false
        Me.dgvRoomOwnList.Size = New System.Drawing.Size(560, 277)
        Me.dgvRoomOwnList.TabIndex = 134
        Me.dgvRoomOwnList.TabStop = false
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "№"
        Me.colSEQ_NO.MaxInputLength = 5
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.ReadOnly = true
        Me.colSEQ_NO.Width = 60
        '
        'colKARINUSHI_MEI
        '
        Me.colKARINUSHI_MEI.DataPropertyName = "KARINUSHI_MEI"
        DataGridViewCellStyle20.Format = "N0"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.colKARINUSHI_MEI.DefaultCellStyle = DataGridViewCellStyle20
        Me.colKARINUSHI_MEI.HeaderText = "貸主"
        Me.colKARINUSHI_MEI.MaxInputLength = 100
        Me.colKARINUSHI_MEI.Name = "colKARINUSHI_MEI"
        Me.colKARINUSHI_MEI.ReadOnly = true
        Me.colKARINUSHI_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKARINUSHI_MEI.Width = 140
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "所有者"
        Me.colOWNER_MEI.MaxInputLength = 100
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = true
        Me.colOWNER_MEI.Width = 140
        '
        'colOWN_START_DATE
        '
        Me.colOWN_START_DATE.DataPropertyName = "OWN_START_DATE"
        Me.colOWN_START_DATE.HeaderText = "所有開始日"
        Me.colOWN_START_DATE.MaxInputLength = 50
        Me.colOWN_START_DATE.Name = "colOWN_START_DATE"
        Me.colOWN_START_DATE.ReadOnly = true
        '
        'colOWN_END_DATE
        '
        Me.colOWN_END_DATE.DataPropertyName = "OWN_END_DATE"
        Me.colOWN_END_DATE.HeaderText = "所有終了日"
        Me.colOWN_END_DATE.MaxInputLength = 50
        Me.colOWN_END_DATE.Name = "colOWN_END_DATE"
        Me.colOWN_END_DATE.ReadOnly = true
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.SeaGreen
        Me.Label21.ForeColor = System.Drawing.Color.White
        Me.Label21.Location = New System.Drawing.Point(566, 3)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(560, 22)
        Me.Label21.TabIndex = 108
        Me.Label21.Text = "この部屋の所有履歴"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabSeikyu
        '
        Me.tabSeikyu.Controls.Add(Me.dgvSokinRoleList)
        Me.tabSeikyu.Controls.Add(Me.pnlButtonSokin)
        Me.tabSeikyu.Location = New System.Drawing.Point(4, 24)
        Me.tabSeikyu.Name = "tabSeikyu"
        Me.tabSeikyu.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSeikyu.Size = New System.Drawing.Size(1142, 507)
        Me.tabSeikyu.TabIndex = 2
        Me.tabSeikyu.Text = "請求・送金ルール"
        Me.tabSeikyu.UseVisualStyleBackColor = true
        '
        'dgvSokinRoleList
        '
        Me.dgvSokinRoleList.AllowUserToAddRows = false
        Me.dgvSokinRoleList.AllowUserToDeleteRows = false
        Me.dgvSokinRoleList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSokinRoleList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinRoleList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvSokinRoleList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSokinRoleList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_SEQ_NO, Me.colSOKIN_OWNER_MEI, Me.colOWN_KIKAN, Me.colKANRI_KEITAI_MEI, Me.colGYOMU_KIKAN, Me.colSOKIN_DATE, Me.colKANRI_FEE})
        Me.dgvSokinRoleList.EnableHeadersVisualStyles = false
        Me.dgvSokinRoleList.Location = New System.Drawing.Point(6, 62)
        Me.dgvSokinRoleList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvSokinRoleList.MultiSelect = false
        Me.dgvSokinRoleList.Name = "dgvSokinRoleList"
        Me.dgvSokinRoleList.ReadOnly = true
        Me.dgvSokinRoleList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvSokinRoleList.RowHeadersVisible = false
        Me.dgvSokinRoleList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSokinRoleList.RowTemplate.Height = 50
        Me.dgvSokinRoleList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinRoleList.ShowCellToolTips = false
        Me.dgvSokinRoleList.Size = New System.Drawing.Size(900, 400)
        Me.dgvSokinRoleList.TabIndex = 30
        Me.dgvSokinRoleList.TabStop = false
        '
        'colSOKIN_SEQ_NO
        '
        Me.colSOKIN_SEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSOKIN_SEQ_NO.HeaderText = "№"
        Me.colSOKIN_SEQ_NO.MaxInputLength = 5
        Me.colSOKIN_SEQ_NO.Name = "colSOKIN_SEQ_NO"
        Me.colSOKIN_SEQ_NO.ReadOnly = true
        Me.colSOKIN_SEQ_NO.Width = 60
        '
        'colSOKIN_OWNER_MEI
        '
        Me.colSOKIN_OWNER_MEI.DataPropertyName = "OWNER_MEI"
        DataGridViewCellStyle22.Format = "N0"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.colSOKIN_OWNER_MEI.DefaultCellStyle = DataGridViewCellStyle22
        Me.colSOKIN_OWNER_MEI.HeaderText = "家主"
        Me.colSOKIN_OWNER_MEI.MaxInputLength = 100
        Me.colSOKIN_OWNER_MEI.Name = "colSOKIN_OWNER_MEI"
        Me.colSOKIN_OWNER_MEI.ReadOnly = true
        Me.colSOKIN_OWNER_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSOKIN_OWNER_MEI.Width = 140
        '
        'colOWN_KIKAN
        '
        Me.colOWN_KIKAN.DataPropertyName = "OWN_KIKAN"
        DataGridViewCellStyle23.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colOWN_KIKAN.DefaultCellStyle = DataGridViewCellStyle23
        Me.colOWN_KIKAN.HeaderText = "所有期間"
        Me.colOWN_KIKAN.MaxInputLength = 100
        Me.colOWN_KIKAN.Name = "colOWN_KIKAN"
        Me.colOWN_KIKAN.ReadOnly = true
        Me.colOWN_KIKAN.Width = 130
        '
        'colKANRI_KEITAI_MEI
        '
        Me.colKANRI_KEITAI_MEI.DataPropertyName = "KANRI_KEITAI_MEI"
        Me.colKANRI_KEITAI_MEI.HeaderText = "管理形態"
        Me.colKANRI_KEITAI_MEI.MaxInputLength = 100
        Me.colKANRI_KEITAI_MEI.Name = "colKANRI_KEITAI_MEI"
        Me.colKANRI_KEITAI_MEI.ReadOnly = true
        '
        'colGYOMU_KIKAN
        '
        Me.colGYOMU_KIKAN.DataPropertyName = "GYOMU_KIKAN"
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colGYOMU_KIKAN.DefaultCellStyle = DataGridViewCellStyle24
        Me.colGYOMU_KIKAN.HeaderText = "業務対象期間"
        Me.colGYOMU_KIKAN.MaxInputLength = 100
        Me.colGYOMU_KIKAN.Name = "colGYOMU_KIKAN"
        Me.colGYOMU_KIKAN.ReadOnly = true
        Me.colGYOMU_KIKAN.Width = 130
        '
        'colSOKIN_DATE
        '
        Me.colSOKIN_DATE.DataPropertyName = "SOKIN_DATE"
        DataGridViewCellStyle25.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colSOKIN_DATE.DefaultCellStyle = DataGridViewCellStyle25
        Me.colSOKIN_DATE.HeaderText = "送金日"
        Me.colSOKIN_DATE.MaxInputLength = 50
        Me.colSOKIN_DATE.Name = "colSOKIN_DATE"
        Me.colSOKIN_DATE.ReadOnly = true
        Me.colSOKIN_DATE.Width = 140
        '
        'colKANRI_FEE
        '
        Me.colKANRI_FEE.DataPropertyName = "KANRI_FEE"
        Me.colKANRI_FEE.HeaderText = "管理手数料"
        Me.colKANRI_FEE.MaxInputLength = 100
        Me.colKANRI_FEE.Name = "colKANRI_FEE"
        Me.colKANRI_FEE.ReadOnly = true
        Me.colKANRI_FEE.Width = 180
        '
        'pnlButtonSokin
        '
        Me.pnlButtonSokin.Controls.Add(Me.btnDelSokin)
        Me.pnlButtonSokin.Controls.Add(Me.btnUpdSokin)
        Me.pnlButtonSokin.Controls.Add(Me.btnInsSokin)
        Me.pnlButtonSokin.Location = New System.Drawing.Point(344, 15)
        Me.pnlButtonSokin.Name = "pnlButtonSokin"
        Me.pnlButtonSokin.Size = New System.Drawing.Size(500, 40)
        Me.pnlButtonSokin.TabIndex = 0
        Me.pnlButtonSokin.TabStop = true
        '
        'btnDelSokin
        '
        Me.btnDelSokin.BackColor = System.Drawing.Color.Blue
        Me.btnDelSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelSokin.Font = New System.Drawing.Font("メイリオ", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelSokin.Location = New System.Drawing.Point(335, 2)
        Me.btnDelSokin.Name = "btnDelSokin"
        Me.btnDelSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnDelSokin.TabIndex = 2
        Me.btnDelSokin.Text = "送金ルール削除"
        Me.btnDelSokin.UseVisualStyleBackColor = false
        '
        'btnUpdSokin
        '
        Me.btnUpdSokin.BackColor = System.Drawing.Color.Blue
        Me.btnUpdSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdSokin.Font = New System.Drawing.Font("メイリオ", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdSokin.Location = New System.Drawing.Point(179, 2)
        Me.btnUpdSokin.Name = "btnUpdSokin"
        Me.btnUpdSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdSokin.TabIndex = 1
        Me.btnUpdSokin.Text = "送金ルール変更"
        Me.btnUpdSokin.UseVisualStyleBackColor = false
        '
        'btnInsSokin
        '
        Me.btnInsSokin.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsSokin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsSokin.Font = New System.Drawing.Font("メイリオ", 9!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsSokin.Location = New System.Drawing.Point(23, 2)
        Me.btnInsSokin.Name = "btnInsSokin"
        Me.btnInsSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnInsSokin.TabIndex = 0
        Me.btnInsSokin.Text = "送金ルール登録"
        Me.btnInsSokin.UseVisualStyleBackColor = false
        '
        'pnlRmInfo
        '
        Me.pnlRmInfo.Controls.Add(Me.txtRoom_id)
        Me.pnlRmInfo.Controls.Add(Me.txtBukken_id)
        Me.pnlRmInfo.Controls.Add(Me.lblRmInfo_BukkenMei)
        Me.pnlRmInfo.Controls.Add(Me.txtRmInfo_RoomNo)
        Me.pnlRmInfo.Controls.Add(Me.txtRmInfo_BukkenNo)
        Me.pnlRmInfo.Controls.Add(Me.Label2)
        Me.pnlRmInfo.Controls.Add(Me.Label1)
        Me.pnlRmInfo.Location = New System.Drawing.Point(20, 40)
        Me.pnlRmInfo.Name = "pnlRmInfo"
        Me.pnlRmInfo.Size = New System.Drawing.Size(751, 80)
        Me.pnlRmInfo.TabIndex = 0
        '
        'txtRoom_id
        '
        Me.txtRoom_id.Location = New System.Drawing.Point(597, 43)
        Me.txtRoom_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtRoom_id.MaxLength = 9
        Me.txtRoom_id.Name = "txtRoom_id"
        Me.txtRoom_id.ReadOnly = true
        Me.txtRoom_id.Size = New System.Drawing.Size(100, 27)
        Me.txtRoom_id.TabIndex = 0
        Me.txtRoom_id.TabStop = false
        Me.txtRoom_id.Visible = false
        '
        'txtBukken_id
        '
        Me.txtBukken_id.Location = New System.Drawing.Point(597, 9)
        Me.txtBukken_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBukken_id.MaxLength = 9
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.ReadOnly = true
        Me.txtBukken_id.Size = New System.Drawing.Size(100, 27)
        Me.txtBukken_id.TabIndex = 0
        Me.txtBukken_id.TabStop = false
        Me.txtBukken_id.Visible = false
        '
        'lblRmInfo_BukkenMei
        '
        Me.lblRmInfo_BukkenMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRmInfo_BukkenMei.Location = New System.Drawing.Point(192, 8)
        Me.lblRmInfo_BukkenMei.Name = "lblRmInfo_BukkenMei"
        Me.lblRmInfo_BukkenMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRmInfo_BukkenMei.Size = New System.Drawing.Size(400, 27)
        Me.lblRmInfo_BukkenMei.TabIndex = 0
        Me.lblRmInfo_BukkenMei.Text = "物件名"
        '
        'txtRmInfo_RoomNo
        '
        Me.txtRmInfo_RoomNo.Enabled = false
        Me.txtRmInfo_RoomNo.Location = New System.Drawing.Point(86, 43)
        Me.txtRmInfo_RoomNo.MaxLength = 16
        Me.txtRmInfo_RoomNo.Name = "txtRmInfo_RoomNo"
        Me.txtRmInfo_RoomNo.ReadOnly = true
        Me.txtRmInfo_RoomNo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtRmInfo_RoomNo.Size = New System.Drawing.Size(100, 27)
        Me.txtRmInfo_RoomNo.TabIndex = 0
        Me.txtRmInfo_RoomNo.TabStop = false
        '
        'txtRmInfo_BukkenNo
        '
        Me.txtRmInfo_BukkenNo.Enabled = false
        Me.txtRmInfo_BukkenNo.Location = New System.Drawing.Point(86, 8)
        Me.txtRmInfo_BukkenNo.MaxLength = 9
        Me.txtRmInfo_BukkenNo.Name = "txtRmInfo_BukkenNo"
        Me.txtRmInfo_BukkenNo.ReadOnly = true
        Me.txtRmInfo_BukkenNo.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtRmInfo_BukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtRmInfo_BukkenNo.TabIndex = 0
        Me.txtRmInfo_BukkenNo.TabStop = false
        '
        'Label2
        '
        Me.Label2.AutoSize = true
        Me.Label2.Location = New System.Drawing.Point(6, 46)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 20)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "部屋番号"
        '
        'Label1
        '
        Me.Label1.AutoSize = true
        Me.Label1.Location = New System.Drawing.Point(6, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 20)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "物件番号"
        '
        'lblRow
        '
        Me.lblRow.AutoSize = true
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(783, 54)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 8
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = false
        '
        'frmRoomEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96!, 96!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 671)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.pnlRmInfo)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmRoomEnt"
        Me.Text = "部屋登録"
        Me.tabMain.ResumeLayout(false)
        Me.tabBase.ResumeLayout(false)
        Me.tabDetail.ResumeLayout(false)
        Me.tabMadori.ResumeLayout(false)
        Me.pnlFloorSize.ResumeLayout(false)
        Me.pnlFloorSize.PerformLayout
        Me.tabKeiyakujoken.ResumeLayout(false)
        Me.tabKeiyakujoken.PerformLayout
        Me.tabNyukin.ResumeLayout(false)
        CType(Me.dgvKoshin,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvKeiyaku,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.dgvMaitsuki,System.ComponentModel.ISupportInitialize).EndInit
        Me.tabKeiyaku.ResumeLayout(false)
        Me.pnlBukkenOwn.ResumeLayout(false)
        Me.pnlBukkenOwn.PerformLayout
        CType(Me.dgvRoomOwnList,System.ComponentModel.ISupportInitialize).EndInit
        Me.tabSeikyu.ResumeLayout(false)
        CType(Me.dgvSokinRoleList,System.ComponentModel.ISupportInitialize).EndInit
        Me.pnlButtonSokin.ResumeLayout(false)
        Me.pnlRmInfo.ResumeLayout(false)
        Me.pnlRmInfo.PerformLayout
        Me.ResumeLayout(false)
        Me.PerformLayout

End Sub

End Class
