Partial Class frmKYSHoshoEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtBiko = New System.Windows.Forms.TextBox()
        Me.pnlKinmu = New System.Windows.Forms.Panel()
        Me.LabelKinmu_EntryDate = New System.Windows.Forms.Label()
        Me.txtKINMU_ENTRY_DATE = New REMS.NullableDateTimePicker2()
        Me.LabelKinmu_JoinYM = New System.Windows.Forms.Label()
        Me.txtKINMU_JOIN_YM = New REMS.NullableDateTimePicker2()
        Me.txtKINMU_BUSHO_YAKU = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_BushoYaku = New System.Windows.Forms.Label()
        Me.txtKINMU_GYOSHU = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Gyoshu = New System.Windows.Forms.Label()
        Me.txtKINMU_FAX = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Fax = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL2 = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Tel2 = New System.Windows.Forms.Label()
        Me.txtKINMU_TEL1 = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Tel1 = New System.Windows.Forms.Label()
        Me.txtKINMU_ADDR3 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR2 = New System.Windows.Forms.TextBox()
        Me.txtKINMU_ADDR1 = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Addr3 = New System.Windows.Forms.Label()
        Me.LabelKinmu_Addr2 = New System.Windows.Forms.Label()
        Me.LabelKinmu_Addr1 = New System.Windows.Forms.Label()
        Me.txtKINMU_POST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnKinmuPostal = New System.Windows.Forms.Button()
        Me.LabelKinmu_PostCD = New System.Windows.Forms.Label()
        Me.LabelKinmu_MeiKana = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.LabelKinmu_Mei = New System.Windows.Forms.Label()
        Me.txtKINMU_MEI = New System.Windows.Forms.TextBox()
        Me.LabelKinmu = New System.Windows.Forms.Label()
        Me.LabelBiko = New System.Windows.Forms.Label()
        Me.LabelBirthDate = New System.Windows.Forms.Label()
        Me.txtBIRTH_DATE = New REMS.NullableDateTimePicker2()
        Me.cmbP_MailKbn = New System.Windows.Forms.ComboBox()
        Me.LabelP_MailKbn = New System.Windows.Forms.Label()
        Me.cmbP_TelKbn = New System.Windows.Forms.ComboBox()
        Me.LabelP_TelKbn = New System.Windows.Forms.Label()
        Me.txtMOBILE_MAIL = New System.Windows.Forms.TextBox()
        Me.LabelMobileMail = New System.Windows.Forms.Label()
        Me.txtMAIL = New System.Windows.Forms.TextBox()
        Me.LabelMail = New System.Windows.Forms.Label()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.LabelFax = New System.Windows.Forms.Label()
        Me.txtMOBILE2 = New System.Windows.Forms.TextBox()
        Me.txtMOBILE1 = New System.Windows.Forms.TextBox()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.LabelMobile2 = New System.Windows.Forms.Label()
        Me.LabelMobile1 = New System.Windows.Forms.Label()
        Me.LabelTel2 = New System.Windows.Forms.Label()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.LabelTel1 = New System.Windows.Forms.Label()
        Me.cmbHosho_Keisho = New System.Windows.Forms.ComboBox()
        Me.grpGENDER = New System.Windows.Forms.GroupBox()
        Me.optWomen = New System.Windows.Forms.RadioButton()
        Me.optMen = New System.Windows.Forms.RadioButton()
        Me.LabelGender = New System.Windows.Forms.Label()
        Me.LabelHoshoKeisho = New System.Windows.Forms.Label()
        Me.txtRELATION = New System.Windows.Forms.TextBox()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.LabelAddr3 = New System.Windows.Forms.Label()
        Me.LabelAddr2 = New System.Windows.Forms.Label()
        Me.LabelAddr1 = New System.Windows.Forms.Label()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.LabelPostCD = New System.Windows.Forms.Label()
        Me.LabelHoshoMeiKana = New System.Windows.Forms.Label()
        Me.txtHOSHO_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.LabelHoshoMei = New System.Windows.Forms.Label()
        Me.txtHOSHO_MEI = New System.Windows.Forms.TextBox()
        Me.LabelRelation = New System.Windows.Forms.Label()
        Me.pnlKinmu.SuspendLayout()
        Me.grpGENDER.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(936, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 22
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
        Me.btnEnd.Location = New System.Drawing.Point(1057, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 23
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtBiko
        '
        Me.txtBiko.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBiko.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtBiko.Location = New System.Drawing.Point(159, 590)
        Me.txtBiko.MaxLength = 100
        Me.txtBiko.Name = "txtBiko"
        Me.txtBiko.Size = New System.Drawing.Size(405, 27)
        Me.txtBiko.TabIndex = 20
        '
        'pnlKinmu
        '
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_EntryDate)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ENTRY_DATE)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_JoinYM)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_JOIN_YM)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_BUSHO_YAKU)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_BushoYaku)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_GYOSHU)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Gyoshu)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_FAX)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Fax)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_TEL2)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Tel2)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_TEL1)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Tel1)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR3)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR2)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_ADDR1)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Addr3)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Addr2)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Addr1)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_POST_CD)
        Me.pnlKinmu.Controls.Add(Me.btnKinmuPostal)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_PostCD)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_MeiKana)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_MEI_KANA)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu_Mei)
        Me.pnlKinmu.Controls.Add(Me.txtKINMU_MEI)
        Me.pnlKinmu.Controls.Add(Me.LabelKinmu)
        Me.pnlKinmu.Location = New System.Drawing.Point(661, 61)
        Me.pnlKinmu.Name = "pnlKinmu"
        Me.pnlKinmu.Size = New System.Drawing.Size(500, 540)
        Me.pnlKinmu.TabIndex = 21
        Me.pnlKinmu.TabStop = True
        '
        'LabelKinmu_EntryDate
        '
        Me.LabelKinmu_EntryDate.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_EntryDate.Location = New System.Drawing.Point(25, 498)
        Me.LabelKinmu_EntryDate.Name = "LabelKinmu_EntryDate"
        Me.LabelKinmu_EntryDate.Size = New System.Drawing.Size(74, 27)
        Me.LabelKinmu_EntryDate.TabIndex = 13
        Me.LabelKinmu_EntryDate.Text = "記入年月日"
        Me.LabelKinmu_EntryDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_ENTRY_DATE
        '
        Me.txtKINMU_ENTRY_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_ENTRY_DATE.Location = New System.Drawing.Point(160, 498)
        Me.txtKINMU_ENTRY_DATE.Name = "txtKINMU_ENTRY_DATE"
        Me.txtKINMU_ENTRY_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_ENTRY_DATE.TabIndex = 13
        Me.txtKINMU_ENTRY_DATE.Value = Nothing
        '
        'LabelKinmu_JoinYM
        '
        Me.LabelKinmu_JoinYM.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_JoinYM.Location = New System.Drawing.Point(25, 465)
        Me.LabelKinmu_JoinYM.Name = "LabelKinmu_JoinYM"
        Me.LabelKinmu_JoinYM.Size = New System.Drawing.Size(74, 27)
        Me.LabelKinmu_JoinYM.TabIndex = 12
        Me.LabelKinmu_JoinYM.Text = "入社年月"
        Me.LabelKinmu_JoinYM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_JOIN_YM
        '
        Me.txtKINMU_JOIN_YM.CustomFormat = "yyyy/MM"
        Me.txtKINMU_JOIN_YM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKINMU_JOIN_YM.Location = New System.Drawing.Point(160, 465)
        Me.txtKINMU_JOIN_YM.Name = "txtKINMU_JOIN_YM"
        Me.txtKINMU_JOIN_YM.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_JOIN_YM.TabIndex = 12
        Me.txtKINMU_JOIN_YM.Value = New Date(2022, 7, 29, 13, 49, 44, 845)
        '
        'txtKINMU_BUSHO_YAKU
        '
        Me.txtKINMU_BUSHO_YAKU.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_BUSHO_YAKU.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_BUSHO_YAKU.Location = New System.Drawing.Point(160, 432)
        Me.txtKINMU_BUSHO_YAKU.MaxLength = 100
        Me.txtKINMU_BUSHO_YAKU.Name = "txtKINMU_BUSHO_YAKU"
        Me.txtKINMU_BUSHO_YAKU.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_BUSHO_YAKU.TabIndex = 11
        '
        'LabelKinmu_BushoYaku
        '
        Me.LabelKinmu_BushoYaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_BushoYaku.Location = New System.Drawing.Point(25, 432)
        Me.LabelKinmu_BushoYaku.Name = "LabelKinmu_BushoYaku"
        Me.LabelKinmu_BushoYaku.Size = New System.Drawing.Size(61, 27)
        Me.LabelKinmu_BushoYaku.TabIndex = 11
        Me.LabelKinmu_BushoYaku.Text = "部署役職"
        Me.LabelKinmu_BushoYaku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_GYOSHU
        '
        Me.txtKINMU_GYOSHU.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_GYOSHU.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_GYOSHU.Location = New System.Drawing.Point(160, 399)
        Me.txtKINMU_GYOSHU.MaxLength = 100
        Me.txtKINMU_GYOSHU.Name = "txtKINMU_GYOSHU"
        Me.txtKINMU_GYOSHU.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_GYOSHU.TabIndex = 10
        '
        'LabelKinmu_Gyoshu
        '
        Me.LabelKinmu_Gyoshu.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Gyoshu.Location = New System.Drawing.Point(25, 399)
        Me.LabelKinmu_Gyoshu.Name = "LabelKinmu_Gyoshu"
        Me.LabelKinmu_Gyoshu.Size = New System.Drawing.Size(35, 27)
        Me.LabelKinmu_Gyoshu.TabIndex = 10
        Me.LabelKinmu_Gyoshu.Text = "業種"
        Me.LabelKinmu_Gyoshu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_FAX
        '
        Me.txtKINMU_FAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_FAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_FAX.Location = New System.Drawing.Point(160, 366)
        Me.txtKINMU_FAX.MaxLength = 20
        Me.txtKINMU_FAX.Name = "txtKINMU_FAX"
        Me.txtKINMU_FAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_FAX.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_FAX.TabIndex = 9
        '
        'LabelKinmu_Fax
        '
        Me.LabelKinmu_Fax.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Fax.Location = New System.Drawing.Point(25, 366)
        Me.LabelKinmu_Fax.Name = "LabelKinmu_Fax"
        Me.LabelKinmu_Fax.Size = New System.Drawing.Size(33, 27)
        Me.LabelKinmu_Fax.TabIndex = 9
        Me.LabelKinmu_Fax.Text = "FAX"
        Me.LabelKinmu_Fax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL2
        '
        Me.txtKINMU_TEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_TEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL2.Location = New System.Drawing.Point(160, 333)
        Me.txtKINMU_TEL2.MaxLength = 20
        Me.txtKINMU_TEL2.Name = "txtKINMU_TEL2"
        Me.txtKINMU_TEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_TEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL2.TabIndex = 8
        '
        'LabelKinmu_Tel2
        '
        Me.LabelKinmu_Tel2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Tel2.Location = New System.Drawing.Point(25, 333)
        Me.LabelKinmu_Tel2.Name = "LabelKinmu_Tel2"
        Me.LabelKinmu_Tel2.Size = New System.Drawing.Size(40, 27)
        Me.LabelKinmu_Tel2.TabIndex = 8
        Me.LabelKinmu_Tel2.Text = "TEL2"
        Me.LabelKinmu_Tel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_TEL1
        '
        Me.txtKINMU_TEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_TEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_TEL1.Location = New System.Drawing.Point(160, 300)
        Me.txtKINMU_TEL1.MaxLength = 20
        Me.txtKINMU_TEL1.Name = "txtKINMU_TEL1"
        Me.txtKINMU_TEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKINMU_TEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtKINMU_TEL1.TabIndex = 7
        '
        'LabelKinmu_Tel1
        '
        Me.LabelKinmu_Tel1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Tel1.Location = New System.Drawing.Point(25, 300)
        Me.LabelKinmu_Tel1.Name = "LabelKinmu_Tel1"
        Me.LabelKinmu_Tel1.Size = New System.Drawing.Size(40, 27)
        Me.LabelKinmu_Tel1.TabIndex = 7
        Me.LabelKinmu_Tel1.Text = "TEL1"
        Me.LabelKinmu_Tel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_ADDR3
        '
        Me.txtKINMU_ADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR3.Location = New System.Drawing.Point(160, 267)
        Me.txtKINMU_ADDR3.MaxLength = 100
        Me.txtKINMU_ADDR3.Name = "txtKINMU_ADDR3"
        Me.txtKINMU_ADDR3.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR3.TabIndex = 6
        '
        'txtKINMU_ADDR2
        '
        Me.txtKINMU_ADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR2.Location = New System.Drawing.Point(160, 234)
        Me.txtKINMU_ADDR2.MaxLength = 100
        Me.txtKINMU_ADDR2.Name = "txtKINMU_ADDR2"
        Me.txtKINMU_ADDR2.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR2.TabIndex = 5
        '
        'txtKINMU_ADDR1
        '
        Me.txtKINMU_ADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_ADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_ADDR1.Location = New System.Drawing.Point(160, 201)
        Me.txtKINMU_ADDR1.MaxLength = 100
        Me.txtKINMU_ADDR1.Name = "txtKINMU_ADDR1"
        Me.txtKINMU_ADDR1.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_ADDR1.TabIndex = 4
        '
        'LabelKinmu_Addr3
        '
        Me.LabelKinmu_Addr3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Addr3.Location = New System.Drawing.Point(25, 267)
        Me.LabelKinmu_Addr3.Name = "LabelKinmu_Addr3"
        Me.LabelKinmu_Addr3.Size = New System.Drawing.Size(120, 27)
        Me.LabelKinmu_Addr3.TabIndex = 6
        Me.LabelKinmu_Addr3.Text = "住所3(マンション)"
        Me.LabelKinmu_Addr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKinmu_Addr2
        '
        Me.LabelKinmu_Addr2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Addr2.Location = New System.Drawing.Point(25, 234)
        Me.LabelKinmu_Addr2.Name = "LabelKinmu_Addr2"
        Me.LabelKinmu_Addr2.Size = New System.Drawing.Size(81, 27)
        Me.LabelKinmu_Addr2.TabIndex = 5
        Me.LabelKinmu_Addr2.Text = "住所2(番地)"
        Me.LabelKinmu_Addr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKinmu_Addr1
        '
        Me.LabelKinmu_Addr1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Addr1.Location = New System.Drawing.Point(25, 201)
        Me.LabelKinmu_Addr1.Name = "LabelKinmu_Addr1"
        Me.LabelKinmu_Addr1.Size = New System.Drawing.Size(43, 27)
        Me.LabelKinmu_Addr1.TabIndex = 4
        Me.LabelKinmu_Addr1.Text = "住所1"
        Me.LabelKinmu_Addr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_POST_CD
        '
        Me.txtKINMU_POST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_POST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKINMU_POST_CD.Location = New System.Drawing.Point(160, 168)
        Me.txtKINMU_POST_CD.Mask = "000-0000"
        Me.txtKINMU_POST_CD.Name = "txtKINMU_POST_CD"
        Me.txtKINMU_POST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtKINMU_POST_CD.TabIndex = 2
        '
        'btnKinmuPostal
        '
        Me.btnKinmuPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKinmuPostal.Location = New System.Drawing.Point(266, 168)
        Me.btnKinmuPostal.Name = "btnKinmuPostal"
        Me.btnKinmuPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnKinmuPostal.TabIndex = 3
        Me.btnKinmuPostal.Text = "〒"
        Me.btnKinmuPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKinmuPostal.UseVisualStyleBackColor = True
        '
        'LabelKinmu_PostCD
        '
        Me.LabelKinmu_PostCD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_PostCD.Location = New System.Drawing.Point(25, 168)
        Me.LabelKinmu_PostCD.Name = "LabelKinmu_PostCD"
        Me.LabelKinmu_PostCD.Size = New System.Drawing.Size(61, 27)
        Me.LabelKinmu_PostCD.TabIndex = 2
        Me.LabelKinmu_PostCD.Text = "郵便番号"
        Me.LabelKinmu_PostCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelKinmu_MeiKana
        '
        Me.LabelKinmu_MeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_MeiKana.Location = New System.Drawing.Point(25, 69)
        Me.LabelKinmu_MeiKana.Name = "LabelKinmu_MeiKana"
        Me.LabelKinmu_MeiKana.Size = New System.Drawing.Size(74, 27)
        Me.LabelKinmu_MeiKana.TabIndex = 1
        Me.LabelKinmu_MeiKana.Text = "会社名カナ"
        Me.LabelKinmu_MeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI_KANA
        '
        Me.txtKINMU_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKINMU_MEI_KANA.Location = New System.Drawing.Point(160, 69)
        Me.txtKINMU_MEI_KANA.MaxLength = 100
        Me.txtKINMU_MEI_KANA.Name = "txtKINMU_MEI_KANA"
        Me.txtKINMU_MEI_KANA.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_MEI_KANA.TabIndex = 1
        '
        'LabelKinmu_Mei
        '
        Me.LabelKinmu_Mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu_Mei.Location = New System.Drawing.Point(25, 36)
        Me.LabelKinmu_Mei.Name = "LabelKinmu_Mei"
        Me.LabelKinmu_Mei.Size = New System.Drawing.Size(48, 27)
        Me.LabelKinmu_Mei.TabIndex = 0
        Me.LabelKinmu_Mei.Text = "会社名"
        Me.LabelKinmu_Mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKINMU_MEI
        '
        Me.txtKINMU_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKINMU_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKINMU_MEI.Location = New System.Drawing.Point(160, 36)
        Me.txtKINMU_MEI.MaxLength = 100
        Me.txtKINMU_MEI.Name = "txtKINMU_MEI"
        Me.txtKINMU_MEI.Size = New System.Drawing.Size(300, 27)
        Me.txtKINMU_MEI.TabIndex = 0
        '
        'LabelKinmu
        '
        Me.LabelKinmu.AutoSize = True
        Me.LabelKinmu.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelKinmu.Location = New System.Drawing.Point(13, 9)
        Me.LabelKinmu.Name = "LabelKinmu"
        Me.LabelKinmu.Size = New System.Drawing.Size(48, 20)
        Me.LabelKinmu.TabIndex = 101
        Me.LabelKinmu.Text = "勤務先"
        '
        'LabelBiko
        '
        Me.LabelBiko.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBiko.Location = New System.Drawing.Point(25, 590)
        Me.LabelBiko.Name = "LabelBiko"
        Me.LabelBiko.Size = New System.Drawing.Size(35, 27)
        Me.LabelBiko.TabIndex = 20
        Me.LabelBiko.Text = "備考"
        Me.LabelBiko.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelBirthDate
        '
        Me.LabelBirthDate.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelBirthDate.Location = New System.Drawing.Point(25, 559)
        Me.LabelBirthDate.Name = "LabelBirthDate"
        Me.LabelBirthDate.Size = New System.Drawing.Size(61, 27)
        Me.LabelBirthDate.TabIndex = 19
        Me.LabelBirthDate.Text = "生年月日"
        Me.LabelBirthDate.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBIRTH_DATE
        '
        Me.txtBIRTH_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtBIRTH_DATE.Location = New System.Drawing.Point(159, 559)
        Me.txtBIRTH_DATE.Name = "txtBIRTH_DATE"
        Me.txtBIRTH_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtBIRTH_DATE.TabIndex = 19
        Me.txtBIRTH_DATE.Value = Nothing
        '
        'cmbP_MailKbn
        '
        Me.cmbP_MailKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_MailKbn.FormattingEnabled = True
        Me.cmbP_MailKbn.Location = New System.Drawing.Point(421, 526)
        Me.cmbP_MailKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbP_MailKbn.Name = "cmbP_MailKbn"
        Me.cmbP_MailKbn.Size = New System.Drawing.Size(143, 28)
        Me.cmbP_MailKbn.TabIndex = 18
        '
        'LabelP_MailKbn
        '
        Me.LabelP_MailKbn.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelP_MailKbn.Location = New System.Drawing.Point(304, 526)
        Me.LabelP_MailKbn.Name = "LabelP_MailKbn"
        Me.LabelP_MailKbn.Size = New System.Drawing.Size(100, 28)
        Me.LabelP_MailKbn.TabIndex = 18
        Me.LabelP_MailKbn.Text = "優先メール区分"
        Me.LabelP_MailKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_TelKbn
        '
        Me.cmbP_TelKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_TelKbn.DropDownWidth = 120
        Me.cmbP_TelKbn.FormattingEnabled = True
        Me.cmbP_TelKbn.Location = New System.Drawing.Point(159, 526)
        Me.cmbP_TelKbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbP_TelKbn.Name = "cmbP_TelKbn"
        Me.cmbP_TelKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbP_TelKbn.TabIndex = 17
        '
        'LabelP_TelKbn
        '
        Me.LabelP_TelKbn.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelP_TelKbn.Location = New System.Drawing.Point(25, 526)
        Me.LabelP_TelKbn.Name = "LabelP_TelKbn"
        Me.LabelP_TelKbn.Size = New System.Drawing.Size(87, 28)
        Me.LabelP_TelKbn.TabIndex = 17
        Me.LabelP_TelKbn.Text = "優先電話区分"
        Me.LabelP_TelKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE_MAIL
        '
        Me.txtMOBILE_MAIL.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE_MAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_MAIL.Location = New System.Drawing.Point(159, 493)
        Me.txtMOBILE_MAIL.MaxLength = 256
        Me.txtMOBILE_MAIL.Name = "txtMOBILE_MAIL"
        Me.txtMOBILE_MAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE_MAIL.Size = New System.Drawing.Size(405, 27)
        Me.txtMOBILE_MAIL.TabIndex = 16
        '
        'LabelMobileMail
        '
        Me.LabelMobileMail.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelMobileMail.Location = New System.Drawing.Point(25, 493)
        Me.LabelMobileMail.Name = "LabelMobileMail"
        Me.LabelMobileMail.Size = New System.Drawing.Size(74, 27)
        Me.LabelMobileMail.TabIndex = 16
        Me.LabelMobileMail.Text = "携帯メール"
        Me.LabelMobileMail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAIL
        '
        Me.txtMAIL.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMAIL.Location = New System.Drawing.Point(159, 460)
        Me.txtMAIL.MaxLength = 256
        Me.txtMAIL.Name = "txtMAIL"
        Me.txtMAIL.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMAIL.Size = New System.Drawing.Size(405, 27)
        Me.txtMAIL.TabIndex = 15
        '
        'LabelMail
        '
        Me.LabelMail.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelMail.Location = New System.Drawing.Point(25, 460)
        Me.LabelMail.Name = "LabelMail"
        Me.LabelMail.Size = New System.Drawing.Size(65, 27)
        Me.LabelMail.TabIndex = 15
        Me.LabelMail.Text = "PCメール"
        Me.LabelMail.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFAX
        '
        Me.txtFAX.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtFAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFAX.Location = New System.Drawing.Point(159, 427)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFAX.Size = New System.Drawing.Size(133, 27)
        Me.txtFAX.TabIndex = 14
        '
        'LabelFax
        '
        Me.LabelFax.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelFax.Location = New System.Drawing.Point(25, 427)
        Me.LabelFax.Name = "LabelFax"
        Me.LabelFax.Size = New System.Drawing.Size(33, 27)
        Me.LabelFax.TabIndex = 14
        Me.LabelFax.Text = "FAX"
        Me.LabelFax.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE2
        '
        Me.txtMOBILE2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE2.Location = New System.Drawing.Point(431, 394)
        Me.txtMOBILE2.MaxLength = 20
        Me.txtMOBILE2.Name = "txtMOBILE2"
        Me.txtMOBILE2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE2.TabIndex = 13
        '
        'txtMOBILE1
        '
        Me.txtMOBILE1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtMOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE1.Location = New System.Drawing.Point(431, 361)
        Me.txtMOBILE1.MaxLength = 20
        Me.txtMOBILE1.Name = "txtMOBILE1"
        Me.txtMOBILE1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtMOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE1.TabIndex = 11
        '
        'txtTEL2
        '
        Me.txtTEL2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL2.Location = New System.Drawing.Point(159, 394)
        Me.txtTEL2.MaxLength = 20
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL2.TabIndex = 12
        '
        'LabelMobile2
        '
        Me.LabelMobile2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelMobile2.Location = New System.Drawing.Point(371, 394)
        Me.LabelMobile2.Name = "LabelMobile2"
        Me.LabelMobile2.Size = New System.Drawing.Size(43, 27)
        Me.LabelMobile2.TabIndex = 13
        Me.LabelMobile2.Text = "携帯2"
        Me.LabelMobile2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelMobile1
        '
        Me.LabelMobile1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelMobile1.Location = New System.Drawing.Point(371, 361)
        Me.LabelMobile1.Name = "LabelMobile1"
        Me.LabelMobile1.Size = New System.Drawing.Size(43, 27)
        Me.LabelMobile1.TabIndex = 11
        Me.LabelMobile1.Text = "携帯1"
        Me.LabelMobile1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelTel2
        '
        Me.LabelTel2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTel2.Location = New System.Drawing.Point(25, 394)
        Me.LabelTel2.Name = "LabelTel2"
        Me.LabelTel2.Size = New System.Drawing.Size(40, 27)
        Me.LabelTel2.TabIndex = 12
        Me.LabelTel2.Text = "TEL2"
        Me.LabelTel2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL1
        '
        Me.txtTEL1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL1.Location = New System.Drawing.Point(159, 361)
        Me.txtTEL1.MaxLength = 20
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL1.TabIndex = 10
        '
        'LabelTel1
        '
        Me.LabelTel1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTel1.Location = New System.Drawing.Point(25, 361)
        Me.LabelTel1.Name = "LabelTel1"
        Me.LabelTel1.Size = New System.Drawing.Size(40, 27)
        Me.LabelTel1.TabIndex = 10
        Me.LabelTel1.Text = "TEL1"
        Me.LabelTel1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbHosho_Keisho
        '
        Me.cmbHosho_Keisho.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbHosho_Keisho.FormattingEnabled = True
        Me.cmbHosho_Keisho.Location = New System.Drawing.Point(159, 163)
        Me.cmbHosho_Keisho.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbHosho_Keisho.Name = "cmbHosho_Keisho"
        Me.cmbHosho_Keisho.Size = New System.Drawing.Size(133, 28)
        Me.cmbHosho_Keisho.TabIndex = 3
        '
        'grpGENDER
        '
        Me.grpGENDER.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.grpGENDER.Controls.Add(Me.optWomen)
        Me.grpGENDER.Controls.Add(Me.optMen)
        Me.grpGENDER.Location = New System.Drawing.Point(159, 186)
        Me.grpGENDER.Margin = New System.Windows.Forms.Padding(0)
        Me.grpGENDER.Name = "grpGENDER"
        Me.grpGENDER.Padding = New System.Windows.Forms.Padding(1, 4, 3, 3)
        Me.grpGENDER.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.grpGENDER.Size = New System.Drawing.Size(200, 39)
        Me.grpGENDER.TabIndex = 4
        Me.grpGENDER.TabStop = False
        '
        'optWomen
        '
        Me.optWomen.AutoSize = True
        Me.optWomen.Location = New System.Drawing.Point(133, 11)
        Me.optWomen.Name = "optWomen"
        Me.optWomen.Size = New System.Drawing.Size(53, 24)
        Me.optWomen.TabIndex = 1
        Me.optWomen.Text = "女性"
        Me.optWomen.UseVisualStyleBackColor = True
        '
        'optMen
        '
        Me.optMen.AutoSize = True
        Me.optMen.Checked = True
        Me.optMen.Location = New System.Drawing.Point(4, 11)
        Me.optMen.Name = "optMen"
        Me.optMen.Size = New System.Drawing.Size(53, 24)
        Me.optMen.TabIndex = 0
        Me.optMen.TabStop = True
        Me.optMen.Text = "男性"
        Me.optMen.UseVisualStyleBackColor = True
        '
        'LabelGender
        '
        Me.LabelGender.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelGender.Location = New System.Drawing.Point(25, 196)
        Me.LabelGender.Name = "LabelGender"
        Me.LabelGender.Size = New System.Drawing.Size(35, 27)
        Me.LabelGender.TabIndex = 4
        Me.LabelGender.Text = "性別"
        Me.LabelGender.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHoshoKeisho
        '
        Me.LabelHoshoKeisho.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelHoshoKeisho.Location = New System.Drawing.Point(25, 163)
        Me.LabelHoshoKeisho.Name = "LabelHoshoKeisho"
        Me.LabelHoshoKeisho.Size = New System.Drawing.Size(35, 28)
        Me.LabelHoshoKeisho.TabIndex = 3
        Me.LabelHoshoKeisho.Text = "敬称"
        Me.LabelHoshoKeisho.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRELATION
        '
        Me.txtRELATION.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRELATION.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtRELATION.Location = New System.Drawing.Point(159, 64)
        Me.txtRELATION.MaxLength = 20
        Me.txtRELATION.Name = "txtRELATION"
        Me.txtRELATION.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtRELATION.Size = New System.Drawing.Size(133, 27)
        Me.txtRELATION.TabIndex = 0
        '
        'txtADDR3
        '
        Me.txtADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR3.Location = New System.Drawing.Point(159, 328)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR3.TabIndex = 9
        '
        'txtADDR2
        '
        Me.txtADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR2.Location = New System.Drawing.Point(159, 295)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR2.TabIndex = 8
        '
        'txtADDR1
        '
        Me.txtADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR1.Location = New System.Drawing.Point(159, 262)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(405, 27)
        Me.txtADDR1.TabIndex = 7
        '
        'LabelAddr3
        '
        Me.LabelAddr3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr3.Location = New System.Drawing.Point(25, 328)
        Me.LabelAddr3.Name = "LabelAddr3"
        Me.LabelAddr3.Size = New System.Drawing.Size(120, 27)
        Me.LabelAddr3.TabIndex = 9
        Me.LabelAddr3.Text = "住所3(マンション)"
        Me.LabelAddr3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAddr2
        '
        Me.LabelAddr2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr2.Location = New System.Drawing.Point(25, 295)
        Me.LabelAddr2.Name = "LabelAddr2"
        Me.LabelAddr2.Size = New System.Drawing.Size(81, 27)
        Me.LabelAddr2.TabIndex = 8
        Me.LabelAddr2.Text = "住所2(番地)"
        Me.LabelAddr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelAddr1
        '
        Me.LabelAddr1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelAddr1.Location = New System.Drawing.Point(25, 262)
        Me.LabelAddr1.Name = "LabelAddr1"
        Me.LabelAddr1.Size = New System.Drawing.Size(43, 27)
        Me.LabelAddr1.TabIndex = 7
        Me.LabelAddr1.Text = "住所1"
        Me.LabelAddr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(159, 229)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 5
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(265, 229)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 6
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'LabelPostCD
        '
        Me.LabelPostCD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelPostCD.Location = New System.Drawing.Point(25, 229)
        Me.LabelPostCD.Name = "LabelPostCD"
        Me.LabelPostCD.Size = New System.Drawing.Size(61, 27)
        Me.LabelPostCD.TabIndex = 5
        Me.LabelPostCD.Text = "郵便番号"
        Me.LabelPostCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'LabelHoshoMeiKana
        '
        Me.LabelHoshoMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelHoshoMeiKana.Location = New System.Drawing.Point(25, 130)
        Me.LabelHoshoMeiKana.Name = "LabelHoshoMeiKana"
        Me.LabelHoshoMeiKana.Size = New System.Drawing.Size(74, 27)
        Me.LabelHoshoMeiKana.TabIndex = 2
        Me.LabelHoshoMeiKana.Text = "保証人カナ"
        Me.LabelHoshoMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_MEI_KANA
        '
        Me.txtHOSHO_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtHOSHO_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtHOSHO_MEI_KANA.Location = New System.Drawing.Point(159, 130)
        Me.txtHOSHO_MEI_KANA.MaxLength = 100
        Me.txtHOSHO_MEI_KANA.Name = "txtHOSHO_MEI_KANA"
        Me.txtHOSHO_MEI_KANA.Size = New System.Drawing.Size(405, 27)
        Me.txtHOSHO_MEI_KANA.TabIndex = 2
        '
        'LabelHoshoMei
        '
        Me.LabelHoshoMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelHoshoMei.Location = New System.Drawing.Point(25, 97)
        Me.LabelHoshoMei.Name = "LabelHoshoMei"
        Me.LabelHoshoMei.Size = New System.Drawing.Size(61, 27)
        Me.LabelHoshoMei.TabIndex = 1
        Me.LabelHoshoMei.Text = "保証人名"
        Me.LabelHoshoMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_MEI
        '
        Me.txtHOSHO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtHOSHO_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtHOSHO_MEI.Location = New System.Drawing.Point(159, 97)
        Me.txtHOSHO_MEI.MaxLength = 100
        Me.txtHOSHO_MEI.Name = "txtHOSHO_MEI"
        Me.txtHOSHO_MEI.Size = New System.Drawing.Size(405, 27)
        Me.txtHOSHO_MEI.TabIndex = 1
        '
        'LabelRelation
        '
        Me.LabelRelation.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelRelation.Location = New System.Drawing.Point(25, 64)
        Me.LabelRelation.Name = "LabelRelation"
        Me.LabelRelation.Size = New System.Drawing.Size(35, 27)
        Me.LabelRelation.TabIndex = 0
        Me.LabelRelation.Text = "間柄"
        Me.LabelRelation.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmKYSHoshoEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 641)
        Me.Controls.Add(Me.txtBiko)
        Me.Controls.Add(Me.pnlKinmu)
        Me.Controls.Add(Me.LabelBiko)
        Me.Controls.Add(Me.LabelBirthDate)
        Me.Controls.Add(Me.txtBIRTH_DATE)
        Me.Controls.Add(Me.cmbP_MailKbn)
        Me.Controls.Add(Me.LabelP_MailKbn)
        Me.Controls.Add(Me.cmbP_TelKbn)
        Me.Controls.Add(Me.LabelP_TelKbn)
        Me.Controls.Add(Me.txtMOBILE_MAIL)
        Me.Controls.Add(Me.LabelMobileMail)
        Me.Controls.Add(Me.txtMAIL)
        Me.Controls.Add(Me.LabelMail)
        Me.Controls.Add(Me.txtFAX)
        Me.Controls.Add(Me.LabelFax)
        Me.Controls.Add(Me.txtMOBILE2)
        Me.Controls.Add(Me.txtMOBILE1)
        Me.Controls.Add(Me.txtTEL2)
        Me.Controls.Add(Me.LabelMobile2)
        Me.Controls.Add(Me.LabelMobile1)
        Me.Controls.Add(Me.LabelTel2)
        Me.Controls.Add(Me.txtTEL1)
        Me.Controls.Add(Me.LabelTel1)
        Me.Controls.Add(Me.cmbHosho_Keisho)
        Me.Controls.Add(Me.grpGENDER)
        Me.Controls.Add(Me.LabelGender)
        Me.Controls.Add(Me.LabelHoshoKeisho)
        Me.Controls.Add(Me.txtRELATION)
        Me.Controls.Add(Me.txtADDR3)
        Me.Controls.Add(Me.txtADDR2)
        Me.Controls.Add(Me.txtADDR1)
        Me.Controls.Add(Me.LabelAddr3)
        Me.Controls.Add(Me.LabelAddr2)
        Me.Controls.Add(Me.LabelAddr1)
        Me.Controls.Add(Me.txtPOST_CD)
        Me.Controls.Add(Me.btnPostal)
        Me.Controls.Add(Me.LabelPostCD)
        Me.Controls.Add(Me.LabelHoshoMeiKana)
        Me.Controls.Add(Me.txtHOSHO_MEI_KANA)
        Me.Controls.Add(Me.LabelHoshoMei)
        Me.Controls.Add(Me.txtHOSHO_MEI)
        Me.Controls.Add(Me.LabelRelation)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKYSHoshoEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "保証人（登録）"
        Me.pnlKinmu.ResumeLayout(False)
        Me.pnlKinmu.PerformLayout()
        Me.grpGENDER.ResumeLayout(False)
        Me.grpGENDER.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
