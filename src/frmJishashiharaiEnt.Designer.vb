Partial Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    ' コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtSOKIN_END_FLG = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPAY_ID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtPAY_YOTEI_DATE = New REMS.NullableDateTimePicker2()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnKeiyaku = New System.Windows.Forms.Button()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.grpPAY_KBN = New System.Windows.Forms.GroupBox()
        Me.optGyosha = New System.Windows.Forms.RadioButton()
        Me.optYanushi = New System.Windows.Forms.RadioButton()
        Me.optKys = New System.Windows.Forms.RadioButton()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPAYEE_ID = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnPayee = New System.Windows.Forms.Button()
        Me.lblPAYEE_MEI = New System.Windows.Forms.Label()
        Me.cmbPAY_ITEM = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtPAY_GAKU = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cmbTAX_KBN = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbTAX_RATE = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTAX_GAKU = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.chkSOUSAI_FLG = New System.Windows.Forms.CheckBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.cmbSOKINSAKI_KOUZA_SEQ = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblSOKINSAKI_KOUZA_MEI = New System.Windows.Forms.Label()
        Me.txtSOKIN_END_MEI = New System.Windows.Forms.TextBox()
        Me.txtKY_SEQ = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblSURPLUS_ID = New System.Windows.Forms.Label()
        Me.txtBiko = New System.Windows.Forms.TextBox()
        Me.lblSURPLUS_GAKU = New System.Windows.Forms.Label()
        Me.txtPAY_MONTH = New REMS.NullableDateTimePicker2()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtRepeat = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.cmbSOUSAI_ITEM = New System.Windows.Forms.ComboBox()
        Me.lblSOSAI_NYUKIN_ID = New System.Windows.Forms.Label()
        Me.lblSOSAI_SEQ_NO = New System.Windows.Forms.Label()
        Me.grpPAY_KBN.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(386, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 22
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(507, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 23
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtSOKIN_END_FLG
        '
        Me.txtSOKIN_END_FLG.Enabled = False
        Me.txtSOKIN_END_FLG.Location = New System.Drawing.Point(337, 64)
        Me.txtSOKIN_END_FLG.MaxLength = 4
        Me.txtSOKIN_END_FLG.Name = "txtSOKIN_END_FLG"
        Me.txtSOKIN_END_FLG.Size = New System.Drawing.Size(175, 27)
        Me.txtSOKIN_END_FLG.TabIndex = 6
        Me.txtSOKIN_END_FLG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSOKIN_END_FLG.Visible = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(14, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(138, 27)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "送金済みフラグ"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPAY_ID
        '
        Me.txtPAY_ID.Enabled = False
        Me.txtPAY_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPAY_ID.Location = New System.Drawing.Point(156, 97)
        Me.txtPAY_ID.MaxLength = 9
        Me.txtPAY_ID.Name = "txtPAY_ID"
        Me.txtPAY_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtPAY_ID.TabIndex = 8
        Me.txtPAY_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(138, 27)
        Me.Label2.TabIndex = 7
        Me.Label2.Text = "支払ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPAY_YOTEI_DATE
        '
        Me.txtPAY_YOTEI_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtPAY_YOTEI_DATE.Location = New System.Drawing.Point(156, 163)
        Me.txtPAY_YOTEI_DATE.Name = "txtPAY_YOTEI_DATE"
        Me.txtPAY_YOTEI_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtPAY_YOTEI_DATE.TabIndex = 1
        Me.txtPAY_YOTEI_DATE.Value = Nothing
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(138, 27)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "支払予定日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(156, 229)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 3
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 229)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(138, 27)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "契約ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnKeiyaku
        '
        Me.btnKeiyaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyaku.Location = New System.Drawing.Point(262, 229)
        Me.btnKeiyaku.Name = "btnKeiyaku"
        Me.btnKeiyaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyaku.TabIndex = 4
        Me.btnKeiyaku.Text = "🔍"
        Me.btnKeiyaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnKeiyaku.UseVisualStyleBackColor = True
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(156, 295)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 7
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(262, 295)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 8
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(14, 295)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(138, 27)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "物件番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(295, 295)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(317, 27)
        Me.lblBUKKEN_MEI.TabIndex = 8
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(156, 328)
        Me.txtROOM_NO.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(162, 27)
        Me.txtROOM_NO.TabIndex = 9
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 328)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(138, 27)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "部屋番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'grpPAY_KBN
        '
        Me.grpPAY_KBN.Controls.Add(Me.optGyosha)
        Me.grpPAY_KBN.Controls.Add(Me.optYanushi)
        Me.grpPAY_KBN.Controls.Add(Me.optKys)
        Me.grpPAY_KBN.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.grpPAY_KBN.Location = New System.Drawing.Point(156, 185)
        Me.grpPAY_KBN.Margin = New System.Windows.Forms.Padding(0)
        Me.grpPAY_KBN.Name = "grpPAY_KBN"
        Me.grpPAY_KBN.Size = New System.Drawing.Size(271, 40)
        Me.grpPAY_KBN.TabIndex = 2
        Me.grpPAY_KBN.TabStop = False
        '
        'optGyosha
        '
        Me.optGyosha.AutoSize = True
        Me.optGyosha.Location = New System.Drawing.Point(206, 13)
        Me.optGyosha.Name = "optGyosha"
        Me.optGyosha.Size = New System.Drawing.Size(50, 22)
        Me.optGyosha.TabIndex = 2
        Me.optGyosha.TabStop = True
        Me.optGyosha.Text = "業者"
        Me.optGyosha.UseVisualStyleBackColor = True
        '
        'optYanushi
        '
        Me.optYanushi.AutoSize = True
        Me.optYanushi.Location = New System.Drawing.Point(112, 13)
        Me.optYanushi.Name = "optYanushi"
        Me.optYanushi.Size = New System.Drawing.Size(50, 22)
        Me.optYanushi.TabIndex = 1
        Me.optYanushi.TabStop = True
        Me.optYanushi.Text = "家主"
        Me.optYanushi.UseVisualStyleBackColor = True
        '
        'optKys
        '
        Me.optKys.AutoSize = True
        Me.optKys.Checked = True
        Me.optKys.Location = New System.Drawing.Point(6, 13)
        Me.optKys.Name = "optKys"
        Me.optKys.Size = New System.Drawing.Size(62, 22)
        Me.optKys.TabIndex = 0
        Me.optKys.TabStop = True
        Me.optKys.Text = "契約者"
        Me.optKys.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(14, 196)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(138, 27)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "支払区分"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPAYEE_ID
        '
        Me.txtPAYEE_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPAYEE_ID.Location = New System.Drawing.Point(156, 262)
        Me.txtPAYEE_ID.MaxLength = 4
        Me.txtPAYEE_ID.Name = "txtPAYEE_ID"
        Me.txtPAYEE_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtPAYEE_ID.TabIndex = 5
        Me.txtPAYEE_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(14, 262)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(138, 27)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "支払先ID"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnPayee
        '
        Me.btnPayee.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPayee.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPayee.Location = New System.Drawing.Point(262, 262)
        Me.btnPayee.Name = "btnPayee"
        Me.btnPayee.Size = New System.Drawing.Size(27, 27)
        Me.btnPayee.TabIndex = 6
        Me.btnPayee.Text = "🔍"
        Me.btnPayee.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnPayee.UseVisualStyleBackColor = True
        '
        'lblPAYEE_MEI
        '
        Me.lblPAYEE_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPAYEE_MEI.Location = New System.Drawing.Point(295, 262)
        Me.lblPAYEE_MEI.Name = "lblPAYEE_MEI"
        Me.lblPAYEE_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblPAYEE_MEI.Size = New System.Drawing.Size(317, 27)
        Me.lblPAYEE_MEI.TabIndex = 6
        Me.lblPAYEE_MEI.Text = "支払先名"
        Me.lblPAYEE_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbPAY_ITEM
        '
        Me.cmbPAY_ITEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPAY_ITEM.FormattingEnabled = True
        Me.cmbPAY_ITEM.Location = New System.Drawing.Point(156, 361)
        Me.cmbPAY_ITEM.Name = "cmbPAY_ITEM"
        Me.cmbPAY_ITEM.Size = New System.Drawing.Size(162, 28)
        Me.cmbPAY_ITEM.TabIndex = 12
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(14, 361)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(138, 28)
        Me.Label11.TabIndex = 12
        Me.Label11.Text = "支払項目"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPAY_GAKU
        '
        Me.txtPAY_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPAY_GAKU.Location = New System.Drawing.Point(156, 394)
        Me.txtPAY_GAKU.MaxLength = 9
        Me.txtPAY_GAKU.Name = "txtPAY_GAKU"
        Me.txtPAY_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtPAY_GAKU.TabIndex = 13
        Me.txtPAY_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(14, 394)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(138, 27)
        Me.Label12.TabIndex = 13
        Me.Label12.Text = "支払額"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTAX_KBN
        '
        Me.cmbTAX_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_KBN.FormattingEnabled = True
        Me.cmbTAX_KBN.Location = New System.Drawing.Point(156, 427)
        Me.cmbTAX_KBN.Name = "cmbTAX_KBN"
        Me.cmbTAX_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbTAX_KBN.TabIndex = 14
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(14, 427)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(138, 28)
        Me.Label13.TabIndex = 14
        Me.Label13.Text = "税区分"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTAX_RATE
        '
        Me.cmbTAX_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_RATE.FormattingEnabled = True
        Me.cmbTAX_RATE.Location = New System.Drawing.Point(156, 460)
        Me.cmbTAX_RATE.Name = "cmbTAX_RATE"
        Me.cmbTAX_RATE.Size = New System.Drawing.Size(133, 28)
        Me.cmbTAX_RATE.TabIndex = 15
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(14, 460)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(138, 28)
        Me.Label14.TabIndex = 15
        Me.Label14.Text = "税率"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtTAX_GAKU
        '
        Me.txtTAX_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTAX_GAKU.Location = New System.Drawing.Point(156, 493)
        Me.txtTAX_GAKU.MaxLength = 9
        Me.txtTAX_GAKU.Name = "txtTAX_GAKU"
        Me.txtTAX_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtTAX_GAKU.TabIndex = 16
        Me.txtTAX_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(14, 493)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(138, 27)
        Me.Label15.TabIndex = 16
        Me.Label15.Text = "税額"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'chkSOUSAI_FLG
        '
        Me.chkSOUSAI_FLG.AutoSize = True
        Me.chkSOUSAI_FLG.Location = New System.Drawing.Point(156, 566)
        Me.chkSOUSAI_FLG.Name = "chkSOUSAI_FLG"
        Me.chkSOUSAI_FLG.Size = New System.Drawing.Size(15, 14)
        Me.chkSOUSAI_FLG.TabIndex = 18
        Me.chkSOUSAI_FLG.UseVisualStyleBackColor = True
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(14, 559)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(138, 28)
        Me.Label16.TabIndex = 18
        Me.Label16.Text = "相殺"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(324, 328)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 11
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(324, 328)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 10
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(484, 229)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(91, 27)
        Me.lblBUKKEN_ID.TabIndex = 19
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(484, 328)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New System.Drawing.Size(91, 27)
        Me.lblROOM_ID.TabIndex = 10
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.Visible = False
        '
        'cmbSOKINSAKI_KOUZA_SEQ
        '
        Me.cmbSOKINSAKI_KOUZA_SEQ.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOKINSAKI_KOUZA_SEQ.FormattingEnabled = True
        Me.cmbSOKINSAKI_KOUZA_SEQ.Location = New System.Drawing.Point(156, 526)
        Me.cmbSOKINSAKI_KOUZA_SEQ.Name = "cmbSOKINSAKI_KOUZA_SEQ"
        Me.cmbSOKINSAKI_KOUZA_SEQ.Size = New System.Drawing.Size(68, 28)
        Me.cmbSOKINSAKI_KOUZA_SEQ.TabIndex = 17
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 526)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(138, 28)
        Me.Label6.TabIndex = 17
        Me.Label6.Text = "送金先口座"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSOKINSAKI_KOUZA_MEI
        '
        Me.lblSOKINSAKI_KOUZA_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSOKINSAKI_KOUZA_MEI.Location = New System.Drawing.Point(230, 526)
        Me.lblSOKINSAKI_KOUZA_MEI.Name = "lblSOKINSAKI_KOUZA_MEI"
        Me.lblSOKINSAKI_KOUZA_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSOKINSAKI_KOUZA_MEI.Size = New System.Drawing.Size(382, 28)
        Me.lblSOKINSAKI_KOUZA_MEI.TabIndex = 45
        Me.lblSOKINSAKI_KOUZA_MEI.Text = "送金先口座名"
        Me.lblSOKINSAKI_KOUZA_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtSOKIN_END_MEI
        '
        Me.txtSOKIN_END_MEI.Enabled = False
        Me.txtSOKIN_END_MEI.Location = New System.Drawing.Point(156, 64)
        Me.txtSOKIN_END_MEI.MaxLength = 4
        Me.txtSOKIN_END_MEI.Name = "txtSOKIN_END_MEI"
        Me.txtSOKIN_END_MEI.Size = New System.Drawing.Size(175, 27)
        Me.txtSOKIN_END_MEI.TabIndex = 5
        '
        'txtKY_SEQ
        '
        Me.txtKY_SEQ.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKY_SEQ.Location = New System.Drawing.Point(295, 229)
        Me.txtKY_SEQ.MaxLength = 9
        Me.txtKY_SEQ.Name = "txtKY_SEQ"
        Me.txtKY_SEQ.Size = New System.Drawing.Size(175, 27)
        Me.txtKY_SEQ.TabIndex = 4
        Me.txtKY_SEQ.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKY_SEQ.Visible = False
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(14, 592)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(138, 27)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "備考"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSURPLUS_ID
        '
        Me.lblSURPLUS_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSURPLUS_ID.Location = New System.Drawing.Point(14, 9)
        Me.lblSURPLUS_ID.Name = "lblSURPLUS_ID"
        Me.lblSURPLUS_ID.Size = New System.Drawing.Size(91, 27)
        Me.lblSURPLUS_ID.TabIndex = 0
        Me.lblSURPLUS_ID.Text = "過剰金ID"
        Me.lblSURPLUS_ID.Visible = False
        '
        'txtBiko
        '
        Me.txtBiko.Location = New System.Drawing.Point(156, 592)
        Me.txtBiko.MaxLength = 100
        Me.txtBiko.Name = "txtBiko"
        Me.txtBiko.Size = New System.Drawing.Size(456, 27)
        Me.txtBiko.TabIndex = 20
        '
        'lblSURPLUS_GAKU
        '
        Me.lblSURPLUS_GAKU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSURPLUS_GAKU.Location = New System.Drawing.Point(111, 11)
        Me.lblSURPLUS_GAKU.Name = "lblSURPLUS_GAKU"
        Me.lblSURPLUS_GAKU.Size = New System.Drawing.Size(86, 25)
        Me.lblSURPLUS_GAKU.TabIndex = 1
        Me.lblSURPLUS_GAKU.Text = "過剰金"
        Me.lblSURPLUS_GAKU.Visible = False
        '
        'txtPAY_MONTH
        '
        Me.txtPAY_MONTH.CustomFormat = "yyyy/MM"
        Me.txtPAY_MONTH.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtPAY_MONTH.Location = New System.Drawing.Point(156, 130)
        Me.txtPAY_MONTH.Name = "txtPAY_MONTH"
        Me.txtPAY_MONTH.Size = New System.Drawing.Size(133, 27)
        Me.txtPAY_MONTH.TabIndex = 0
        Me.txtPAY_MONTH.Value = Nothing
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(14, 130)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(138, 27)
        Me.Label17.TabIndex = 0
        Me.Label17.Text = "支払対象月"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtRepeat
        '
        Me.txtRepeat.Enabled = False
        Me.txtRepeat.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtRepeat.Location = New System.Drawing.Point(156, 625)
        Me.txtRepeat.MaxLength = 2
        Me.txtRepeat.Name = "txtRepeat"
        Me.txtRepeat.Size = New System.Drawing.Size(68, 27)
        Me.txtRepeat.TabIndex = 21
        Me.txtRepeat.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(14, 625)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(138, 27)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "支払の当該月を含む"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(230, 625)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(134, 27)
        Me.Label19.TabIndex = 53
        Me.Label19.Text = "ヶ月分作成する"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbSOUSAI_ITEM
        '
        Me.cmbSOUSAI_ITEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOUSAI_ITEM.Enabled = False
        Me.cmbSOUSAI_ITEM.FormattingEnabled = True
        Me.cmbSOUSAI_ITEM.Location = New System.Drawing.Point(230, 559)
        Me.cmbSOUSAI_ITEM.Name = "cmbSOUSAI_ITEM"
        Me.cmbSOUSAI_ITEM.Size = New System.Drawing.Size(200, 28)
        Me.cmbSOUSAI_ITEM.TabIndex = 19
        '
        'lblSOSAI_NYUKIN_ID
        '
        Me.lblSOSAI_NYUKIN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSOSAI_NYUKIN_ID.Location = New System.Drawing.Point(203, 12)
        Me.lblSOSAI_NYUKIN_ID.Name = "lblSOSAI_NYUKIN_ID"
        Me.lblSOSAI_NYUKIN_ID.Size = New System.Drawing.Size(86, 25)
        Me.lblSOSAI_NYUKIN_ID.TabIndex = 54
        Me.lblSOSAI_NYUKIN_ID.Text = "相殺時入金ID"
        Me.lblSOSAI_NYUKIN_ID.Visible = False
        '
        'lblSOSAI_SEQ_NO
        '
        Me.lblSOSAI_SEQ_NO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSOSAI_SEQ_NO.Location = New System.Drawing.Point(292, 12)
        Me.lblSOSAI_SEQ_NO.Name = "lblSOSAI_SEQ_NO"
        Me.lblSOSAI_SEQ_NO.Size = New System.Drawing.Size(86, 25)
        Me.lblSOSAI_SEQ_NO.TabIndex = 55
        Me.lblSOSAI_SEQ_NO.Text = "相殺時連番"
        Me.lblSOSAI_SEQ_NO.Visible = False
        '
        'frmJishashiharaiEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(634, 661)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.lblSOSAI_SEQ_NO)
        Me.Controls.Add(Me.lblSOSAI_NYUKIN_ID)
        Me.Controls.Add(Me.cmbSOUSAI_ITEM)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.txtRepeat)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtPAY_MONTH)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.lblSURPLUS_GAKU)
        Me.Controls.Add(Me.txtBiko)
        Me.Controls.Add(Me.lblSURPLUS_ID)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtKY_SEQ)
        Me.Controls.Add(Me.txtPAY_YOTEI_DATE)
        Me.Controls.Add(Me.txtSOKIN_END_MEI)
        Me.Controls.Add(Me.lblSOKINSAKI_KOUZA_MEI)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.cmbSOKINSAKI_KOUZA_SEQ)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.chkSOUSAI_FLG)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtTAX_GAKU)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbTAX_RATE)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.cmbTAX_KBN)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtPAY_GAKU)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbPAY_ITEM)
        Me.Controls.Add(Me.lblPAYEE_MEI)
        Me.Controls.Add(Me.btnPayee)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtPAYEE_ID)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.grpPAY_KBN)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.btnKeiyaku)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPAY_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSOKIN_END_FLG)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmJishashiharaiEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自社支払登録"
        Me.grpPAY_KBN.ResumeLayout(False)
        Me.grpPAY_KBN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
