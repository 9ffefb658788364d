Partial Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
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
        Me.scSokin = New System.Windows.Forms.SplitContainer()
        Me.dgvOwnerSokin = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.btnBrSokinKaijo = New System.Windows.Forms.Button()
        Me.btnBrSokinKakutei = New System.Windows.Forms.Button()
        Me.dgvKeiyakuSokin = New System.Windows.Forms.DataGridView()
        Me.btnKaijo = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.SplitContainer3 = New System.Windows.Forms.SplitContainer()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnSokinMake = New System.Windows.Forms.Button()
        Me.btnJishaPay = New System.Windows.Forms.Button()
        Me.btnOwnerKoujo = New System.Windows.Forms.Button()
        Me.btnSokinTeisei = New System.Windows.Forms.Button()
        Me.dgvSokinDetail = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnSokinKakutei = New System.Windows.Forms.Button()
        Me.dgvKouzaSokin = New System.Windows.Forms.DataGridView()
        Me.btnFeeUpd = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSHORI_NENGETSU_TO = New REMS.NullableDateTimePicker2()
        Me.txtSHORI_NENGETSU_FROM = New REMS.NullableDateTimePicker2()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOWNER_ID_FROM = New System.Windows.Forms.TextBox()
        Me.cmbSOKIN_KAKUTEI = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnOwnerFrom = New System.Windows.Forms.Button()
        Me.lblOWNER_MEI_FROM = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblOWNER_MEI_TO = New System.Windows.Forms.Label()
        Me.btnOwnerTo = New System.Windows.Forms.Button()
        Me.txtOWNER_ID_TO = New System.Windows.Forms.TextBox()
        Me.colSOKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI_OWNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_GAKU_OWNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_FEE_OWNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_GAKU_OWNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_CNT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_KAKUTEI_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_INFO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID_OWNER = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCHECK = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSOKIN_STATSU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUJO_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_SOKIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_CLASS_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKANRI_KEITAI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKASHINUSHI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_YOTEI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID_KY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID_KY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKY_SEQ_KY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID_KY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID_KY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_MEISAI_ID_DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_KOUJO_PAY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_GAKU_DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_END = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSAKUSEI_MOTO_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSAKUSEI_MOTO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSAKUSEI_MOTO_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID_DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_TAISHO_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID_KOUZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKINSAKI_KOUZA_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI_KOUZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_GAKU_KOUZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_FEE_KOUZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_GAKU_KOUZA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCHANGE = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSOKIN_END_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.scSokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scSokin.Panel1.SuspendLayout()
        Me.scSokin.Panel2.SuspendLayout()
        Me.scSokin.SuspendLayout()
        CType(Me.dgvOwnerSokin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        CType(Me.dgvKeiyakuSokin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer3.Panel1.SuspendLayout()
        Me.SplitContainer3.Panel2.SuspendLayout()
        Me.SplitContainer3.SuspendLayout()
        CType(Me.dgvSokinDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvKouzaSokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'scSokin
        '
        Me.scSokin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.scSokin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.scSokin.Location = New System.Drawing.Point(3, 142)
        Me.scSokin.Name = "scSokin"
        '
        'scSokin.Panel1
        '
        Me.scSokin.Panel1.Controls.Add(Me.dgvOwnerSokin)
        Me.scSokin.Panel1.Controls.Add(Me.Label3)
        '
        'scSokin.Panel2
        '
        Me.scSokin.Panel2.Controls.Add(Me.SplitContainer2)
        Me.scSokin.Size = New System.Drawing.Size(1257, 537)
        Me.scSokin.SplitterDistance = 625
        Me.scSokin.TabIndex = 9
        '
        'dgvOwnerSokin
        '
        Me.dgvOwnerSokin.AllowUserToAddRows = False
        Me.dgvOwnerSokin.AllowUserToDeleteRows = False
        Me.dgvOwnerSokin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvOwnerSokin.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.DisplayedCells
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOwnerSokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvOwnerSokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOwnerSokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_DATE, Me.colOWNER_MEI_OWNER, Me.colSOKIN_GAKU_OWNER, Me.colFURIKOMI_FEE_OWNER, Me.colFURIKOMI_GAKU_OWNER, Me.colKEIYAKU_CNT, Me.colSOKIN_KAKUTEI_STATUS, Me.colBUKKEN_INFO, Me.colOWNER_ID_OWNER})
        Me.dgvOwnerSokin.EnableHeadersVisualStyles = False
        Me.dgvOwnerSokin.Location = New System.Drawing.Point(24, 22)
        Me.dgvOwnerSokin.Name = "dgvOwnerSokin"
        Me.dgvOwnerSokin.ReadOnly = True
        Me.dgvOwnerSokin.RowHeadersVisible = False
        Me.dgvOwnerSokin.RowTemplate.Height = 25
        Me.dgvOwnerSokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOwnerSokin.Size = New System.Drawing.Size(595, 507)
        Me.dgvOwnerSokin.TabIndex = 0
        Me.dgvOwnerSokin.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 3)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(165, 20)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "家主ごとの送金額の合計値"
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer2.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer2.Name = "SplitContainer2"
        Me.SplitContainer2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnBrSokinKaijo)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnBrSokinKakutei)
        Me.SplitContainer2.Panel1.Controls.Add(Me.dgvKeiyakuSokin)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnKaijo)
        Me.SplitContainer2.Panel1.Controls.Add(Me.btnSentaku)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label4)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.SplitContainer3)
        Me.SplitContainer2.Size = New System.Drawing.Size(628, 537)
        Me.SplitContainer2.SplitterDistance = 191
        Me.SplitContainer2.TabIndex = 0
        '
        'btnBrSokinKaijo
        '
        Me.btnBrSokinKaijo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBrSokinKaijo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBrSokinKaijo.Location = New System.Drawing.Point(170, 162)
        Me.btnBrSokinKaijo.Name = "btnBrSokinKaijo"
        Me.btnBrSokinKaijo.Size = New System.Drawing.Size(150, 25)
        Me.btnBrSokinKaijo.TabIndex = 3
        Me.btnBrSokinKaijo.Text = "物件・部屋ごとの送金解除"
        Me.btnBrSokinKaijo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrSokinKaijo.UseVisualStyleBackColor = True
        '
        'btnBrSokinKakutei
        '
        Me.btnBrSokinKakutei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnBrSokinKakutei.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBrSokinKakutei.Location = New System.Drawing.Point(14, 162)
        Me.btnBrSokinKakutei.Name = "btnBrSokinKakutei"
        Me.btnBrSokinKakutei.Size = New System.Drawing.Size(150, 25)
        Me.btnBrSokinKakutei.TabIndex = 2
        Me.btnBrSokinKakutei.Text = "物件・部屋ごとの送金確定"
        Me.btnBrSokinKakutei.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnBrSokinKakutei.UseVisualStyleBackColor = True
        '
        'dgvKeiyakuSokin
        '
        Me.dgvKeiyakuSokin.AllowUserToAddRows = False
        Me.dgvKeiyakuSokin.AllowUserToDeleteRows = False
        Me.dgvKeiyakuSokin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakuSokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKeiyakuSokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeiyakuSokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCHECK, Me.colSOKIN_STATSU, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSOKIN_TOTAL, Me.colPAY_TOTAL, Me.colKOUJO_TOTAL, Me.colBUKKEN_SOKIN, Me.colOWN_CLASS_CD, Me.colKANRI_KEITAI, Me.colKASHINUSHI_MEI, Me.colSOKIN_YOTEI_DATE, Me.colOWNER_ID_KY, Me.colKEIYAKU_ID_KY, Me.colKY_SEQ_KY, Me.colBUKKEN_ID_KY, Me.colROOM_ID_KY})
        Me.dgvKeiyakuSokin.EnableHeadersVisualStyles = False
        Me.dgvKeiyakuSokin.Location = New System.Drawing.Point(14, 45)
        Me.dgvKeiyakuSokin.Name = "dgvKeiyakuSokin"
        Me.dgvKeiyakuSokin.ReadOnly = True
        Me.dgvKeiyakuSokin.RowHeadersVisible = False
        Me.dgvKeiyakuSokin.RowTemplate.Height = 25
        Me.dgvKeiyakuSokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakuSokin.Size = New System.Drawing.Size(609, 116)
        Me.dgvKeiyakuSokin.TabIndex = 5
        Me.dgvKeiyakuSokin.TabStop = False
        '
        'btnKaijo
        '
        Me.btnKaijo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKaijo.Location = New System.Drawing.Point(109, 18)
        Me.btnKaijo.Name = "btnKaijo"
        Me.btnKaijo.Size = New System.Drawing.Size(90, 25)
        Me.btnKaijo.TabIndex = 1
        Me.btnKaijo.TabStop = False
        Me.btnKaijo.Text = "全解除"
        Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKaijo.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSentaku.Location = New System.Drawing.Point(14, 18)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 25)
        Me.btnSentaku.TabIndex = 0
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label4.Location = New System.Drawing.Point(3, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(129, 17)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "物件・部屋ごとの送金額"
        '
        'SplitContainer3
        '
        Me.SplitContainer3.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.SplitContainer3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SplitContainer3.Location = New System.Drawing.Point(0, 0)
        Me.SplitContainer3.Name = "SplitContainer3"
        Me.SplitContainer3.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer3.Panel1
        '
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label9)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnSokinMake)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnJishaPay)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnOwnerKoujo)
        Me.SplitContainer3.Panel1.Controls.Add(Me.btnSokinTeisei)
        Me.SplitContainer3.Panel1.Controls.Add(Me.dgvSokinDetail)
        Me.SplitContainer3.Panel1.Controls.Add(Me.Label5)
        '
        'SplitContainer3.Panel2
        '
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnSokinKakutei)
        Me.SplitContainer3.Panel2.Controls.Add(Me.dgvKouzaSokin)
        Me.SplitContainer3.Panel2.Controls.Add(Me.btnFeeUpd)
        Me.SplitContainer3.Panel2.Controls.Add(Me.Label8)
        Me.SplitContainer3.Size = New System.Drawing.Size(628, 342)
        Me.SplitContainer3.SplitterDistance = 183
        Me.SplitContainer3.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(14, 159)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(503, 17)
        Me.Label9.TabIndex = 6
        Me.Label9.Text = "※送金訂正、控除、支払のデータを変更後、送金データ作成を押下しないと変更分は反映されません"
        '
        'btnSokinMake
        '
        Me.btnSokinMake.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSokinMake.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSokinMake.Location = New System.Drawing.Point(497, 132)
        Me.btnSokinMake.Name = "btnSokinMake"
        Me.btnSokinMake.Size = New System.Drawing.Size(125, 25)
        Me.btnSokinMake.TabIndex = 3
        Me.btnSokinMake.Text = "送金データ作成"
        Me.btnSokinMake.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSokinMake.UseVisualStyleBackColor = True
        '
        'btnJishaPay
        '
        Me.btnJishaPay.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnJishaPay.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnJishaPay.Location = New System.Drawing.Point(336, 132)
        Me.btnJishaPay.Name = "btnJishaPay"
        Me.btnJishaPay.Size = New System.Drawing.Size(125, 25)
        Me.btnJishaPay.TabIndex = 2
        Me.btnJishaPay.Text = "自社支払"
        Me.btnJishaPay.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnJishaPay.UseVisualStyleBackColor = True
        '
        'btnOwnerKoujo
        '
        Me.btnOwnerKoujo.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnOwnerKoujo.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerKoujo.Location = New System.Drawing.Point(175, 132)
        Me.btnOwnerKoujo.Name = "btnOwnerKoujo"
        Me.btnOwnerKoujo.Size = New System.Drawing.Size(125, 25)
        Me.btnOwnerKoujo.TabIndex = 1
        Me.btnOwnerKoujo.Text = "家主控除"
        Me.btnOwnerKoujo.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnOwnerKoujo.UseVisualStyleBackColor = True
        '
        'btnSokinTeisei
        '
        Me.btnSokinTeisei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSokinTeisei.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSokinTeisei.Location = New System.Drawing.Point(14, 132)
        Me.btnSokinTeisei.Name = "btnSokinTeisei"
        Me.btnSokinTeisei.Size = New System.Drawing.Size(125, 25)
        Me.btnSokinTeisei.TabIndex = 0
        Me.btnSokinTeisei.Text = "送金訂正"
        Me.btnSokinTeisei.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSokinTeisei.UseVisualStyleBackColor = True
        '
        'dgvSokinDetail
        '
        Me.dgvSokinDetail.AllowUserToAddRows = False
        Me.dgvSokinDetail.AllowUserToDeleteRows = False
        Me.dgvSokinDetail.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvSokinDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSokinDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_MEISAI_ID_DETAIL, Me.colSEIKYU_MONTH, Me.colNYUKIN_ITEM, Me.colSEIKYU_KOUJO_PAY, Me.colSOKIN_GAKU_DETAIL, Me.colSOKIN_END, Me.colSAKUSEI_MOTO_KBN, Me.colSAKUSEI_MOTO_ID, Me.colSAKUSEI_MOTO_SEQ, Me.colOWNER_ID_DETAIL, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colNYUKIN_GAKU})
        Me.dgvSokinDetail.EnableHeadersVisualStyles = False
        Me.dgvSokinDetail.Location = New System.Drawing.Point(14, 20)
        Me.dgvSokinDetail.Name = "dgvSokinDetail"
        Me.dgvSokinDetail.ReadOnly = True
        Me.dgvSokinDetail.RowHeadersVisible = False
        Me.dgvSokinDetail.RowTemplate.Height = 25
        Me.dgvSokinDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinDetail.Size = New System.Drawing.Size(609, 110)
        Me.dgvSokinDetail.TabIndex = 5
        Me.dgvSokinDetail.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label5.Location = New System.Drawing.Point(3, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(140, 17)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "物件・部屋ごとの送金詳細"
        '
        'btnSokinKakutei
        '
        Me.btnSokinKakutei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSokinKakutei.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSokinKakutei.Location = New System.Drawing.Point(286, 123)
        Me.btnSokinKakutei.Name = "btnSokinKakutei"
        Me.btnSokinKakutei.Size = New System.Drawing.Size(140, 25)
        Me.btnSokinKakutei.TabIndex = 1
        Me.btnSokinKakutei.Text = "送金を確定する"
        Me.btnSokinKakutei.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnSokinKakutei.UseVisualStyleBackColor = True
        '
        'dgvKouzaSokin
        '
        Me.dgvKouzaSokin.AllowUserToAddRows = False
        Me.dgvKouzaSokin.AllowUserToDeleteRows = False
        Me.dgvKouzaSokin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKouzaSokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvKouzaSokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKouzaSokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_TAISHO_DATE, Me.colOWNER_ID_KOUZA, Me.colSOKINSAKI_KOUZA_SEQ, Me.colOWNER_MEI_KOUZA, Me.colSOKIN_GAKU_KOUZA, Me.colFURIKOMI_FEE_KOUZA, Me.colFURIKOMI_GAKU_KOUZA, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colFEE, Me.colCHANGE, Me.colSOKIN_END_FLG})
        Me.dgvKouzaSokin.EnableHeadersVisualStyles = False
        Me.dgvKouzaSokin.Location = New System.Drawing.Point(14, 17)
        Me.dgvKouzaSokin.Name = "dgvKouzaSokin"
        Me.dgvKouzaSokin.RowHeadersVisible = False
        Me.dgvKouzaSokin.RowTemplate.Height = 25
        Me.dgvKouzaSokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKouzaSokin.Size = New System.Drawing.Size(609, 106)
        Me.dgvKouzaSokin.TabIndex = 3
        Me.dgvKouzaSokin.TabStop = False
        '
        'btnFeeUpd
        '
        Me.btnFeeUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnFeeUpd.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnFeeUpd.Location = New System.Drawing.Point(14, 123)
        Me.btnFeeUpd.Name = "btnFeeUpd"
        Me.btnFeeUpd.Size = New System.Drawing.Size(140, 25)
        Me.btnFeeUpd.TabIndex = 0
        Me.btnFeeUpd.Text = "手数料修正"
        Me.btnFeeUpd.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFeeUpd.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(3, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(128, 17)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "送金額(送金先口座ごと)"
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(1011, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1137, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(289, 50)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "処理年月"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSHORI_NENGETSU_TO
        '
        Me.txtSHORI_NENGETSU_TO.CustomFormat = "yyyy/MM"
        Me.txtSHORI_NENGETSU_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSHORI_NENGETSU_TO.Location = New System.Drawing.Point(322, 50)
        Me.txtSHORI_NENGETSU_TO.Name = "txtSHORI_NENGETSU_TO"
        Me.txtSHORI_NENGETSU_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSHORI_NENGETSU_TO.TabIndex = 1
        Me.txtSHORI_NENGETSU_TO.Value = Nothing
        '
        'txtSHORI_NENGETSU_FROM
        '
        Me.txtSHORI_NENGETSU_FROM.CustomFormat = "yyyy/MM"
        Me.txtSHORI_NENGETSU_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSHORI_NENGETSU_FROM.Location = New System.Drawing.Point(150, 50)
        Me.txtSHORI_NENGETSU_FROM.Name = "txtSHORI_NENGETSU_FROM"
        Me.txtSHORI_NENGETSU_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSHORI_NENGETSU_FROM.TabIndex = 0
        Me.txtSHORI_NENGETSU_FROM.Value = Nothing
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 80)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "家主ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_ID_FROM
        '
        Me.txtOWNER_ID_FROM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID_FROM.Location = New System.Drawing.Point(150, 80)
        Me.txtOWNER_ID_FROM.MaxLength = 9
        Me.txtOWNER_ID_FROM.Name = "txtOWNER_ID_FROM"
        Me.txtOWNER_ID_FROM.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID_FROM.TabIndex = 2
        Me.txtOWNER_ID_FROM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbSOKIN_KAKUTEI
        '
        Me.cmbSOKIN_KAKUTEI.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSOKIN_KAKUTEI.FormattingEnabled = True
        Me.cmbSOKIN_KAKUTEI.Location = New System.Drawing.Point(150, 111)
        Me.cmbSOKIN_KAKUTEI.Name = "cmbSOKIN_KAKUTEI"
        Me.cmbSOKIN_KAKUTEI.Size = New System.Drawing.Size(133, 28)
        Me.cmbSOKIN_KAKUTEI.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 111)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 28)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "送金確定状態"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerFrom
        '
        Me.btnOwnerFrom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerFrom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerFrom.Location = New System.Drawing.Point(256, 80)
        Me.btnOwnerFrom.Name = "btnOwnerFrom"
        Me.btnOwnerFrom.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerFrom.TabIndex = 3
        Me.btnOwnerFrom.Text = "🔍"
        Me.btnOwnerFrom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerFrom.UseVisualStyleBackColor = True
        '
        'lblOWNER_MEI_FROM
        '
        Me.lblOWNER_MEI_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI_FROM.Location = New System.Drawing.Point(289, 80)
        Me.lblOWNER_MEI_FROM.Name = "lblOWNER_MEI_FROM"
        Me.lblOWNER_MEI_FROM.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI_FROM.Size = New System.Drawing.Size(340, 27)
        Me.lblOWNER_MEI_FROM.TabIndex = 3
        Me.lblOWNER_MEI_FROM.Text = "家主名"
        Me.lblOWNER_MEI_FROM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(635, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 27)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "～"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOWNER_MEI_TO
        '
        Me.lblOWNER_MEI_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI_TO.Location = New System.Drawing.Point(807, 80)
        Me.lblOWNER_MEI_TO.Name = "lblOWNER_MEI_TO"
        Me.lblOWNER_MEI_TO.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI_TO.Size = New System.Drawing.Size(340, 27)
        Me.lblOWNER_MEI_TO.TabIndex = 5
        Me.lblOWNER_MEI_TO.Text = "家主名"
        Me.lblOWNER_MEI_TO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerTo
        '
        Me.btnOwnerTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerTo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerTo.Location = New System.Drawing.Point(774, 80)
        Me.btnOwnerTo.Name = "btnOwnerTo"
        Me.btnOwnerTo.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerTo.TabIndex = 5
        Me.btnOwnerTo.Text = "🔍"
        Me.btnOwnerTo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerTo.UseVisualStyleBackColor = True
        '
        'txtOWNER_ID_TO
        '
        Me.txtOWNER_ID_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID_TO.Location = New System.Drawing.Point(668, 80)
        Me.txtOWNER_ID_TO.MaxLength = 9
        Me.txtOWNER_ID_TO.Name = "txtOWNER_ID_TO"
        Me.txtOWNER_ID_TO.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID_TO.TabIndex = 4
        Me.txtOWNER_ID_TO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'colSOKIN_DATE
        '
        Me.colSOKIN_DATE.DataPropertyName = "SOKIN_DATE"
        Me.colSOKIN_DATE.Frozen = True
        Me.colSOKIN_DATE.HeaderText = "送金日"
        Me.colSOKIN_DATE.Name = "colSOKIN_DATE"
        Me.colSOKIN_DATE.ReadOnly = True
        Me.colSOKIN_DATE.Width = 90
        '
        'colOWNER_MEI_OWNER
        '
        Me.colOWNER_MEI_OWNER.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI_OWNER.Frozen = True
        Me.colOWNER_MEI_OWNER.HeaderText = "家主"
        Me.colOWNER_MEI_OWNER.Name = "colOWNER_MEI_OWNER"
        Me.colOWNER_MEI_OWNER.ReadOnly = True
        Me.colOWNER_MEI_OWNER.Width = 140
        '
        'colSOKIN_GAKU_OWNER
        '
        Me.colSOKIN_GAKU_OWNER.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colSOKIN_GAKU_OWNER.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSOKIN_GAKU_OWNER.HeaderText = "送金額"
        Me.colSOKIN_GAKU_OWNER.Name = "colSOKIN_GAKU_OWNER"
        Me.colSOKIN_GAKU_OWNER.ReadOnly = True
        Me.colSOKIN_GAKU_OWNER.Width = 90
        '
        'colFURIKOMI_FEE_OWNER
        '
        Me.colFURIKOMI_FEE_OWNER.DataPropertyName = "FURIKOMI_FEE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colFURIKOMI_FEE_OWNER.DefaultCellStyle = DataGridViewCellStyle5
        Me.colFURIKOMI_FEE_OWNER.HeaderText = "振込手数料"
        Me.colFURIKOMI_FEE_OWNER.Name = "colFURIKOMI_FEE_OWNER"
        Me.colFURIKOMI_FEE_OWNER.ReadOnly = True
        Me.colFURIKOMI_FEE_OWNER.Width = 90
        '
        'colFURIKOMI_GAKU_OWNER
        '
        Me.colFURIKOMI_GAKU_OWNER.DataPropertyName = "FURIKOMI_GAKU"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colFURIKOMI_GAKU_OWNER.DefaultCellStyle = DataGridViewCellStyle6
        Me.colFURIKOMI_GAKU_OWNER.HeaderText = "振込額"
        Me.colFURIKOMI_GAKU_OWNER.Name = "colFURIKOMI_GAKU_OWNER"
        Me.colFURIKOMI_GAKU_OWNER.ReadOnly = True
        Me.colFURIKOMI_GAKU_OWNER.Width = 90
        '
        'colKEIYAKU_CNT
        '
        Me.colKEIYAKU_CNT.DataPropertyName = "KEIYAKU_CNT"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colKEIYAKU_CNT.DefaultCellStyle = DataGridViewCellStyle7
        Me.colKEIYAKU_CNT.HeaderText = "契約数"
        Me.colKEIYAKU_CNT.Name = "colKEIYAKU_CNT"
        Me.colKEIYAKU_CNT.ReadOnly = True
        Me.colKEIYAKU_CNT.Width = 70
        '
        'colSOKIN_KAKUTEI_STATUS
        '
        Me.colSOKIN_KAKUTEI_STATUS.DataPropertyName = "SOKIN_STATUS"
        Me.colSOKIN_KAKUTEI_STATUS.HeaderText = "送金確定状態"
        Me.colSOKIN_KAKUTEI_STATUS.Name = "colSOKIN_KAKUTEI_STATUS"
        Me.colSOKIN_KAKUTEI_STATUS.ReadOnly = True
        Me.colSOKIN_KAKUTEI_STATUS.Width = 115
        '
        'colBUKKEN_INFO
        '
        Me.colBUKKEN_INFO.DataPropertyName = "BUKKEN_INFO"
        Me.colBUKKEN_INFO.HeaderText = "物件情報"
        Me.colBUKKEN_INFO.Name = "colBUKKEN_INFO"
        Me.colBUKKEN_INFO.ReadOnly = True
        Me.colBUKKEN_INFO.Width = 200
        '
        'colOWNER_ID_OWNER
        '
        Me.colOWNER_ID_OWNER.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID_OWNER.HeaderText = "家主ID"
        Me.colOWNER_ID_OWNER.Name = "colOWNER_ID_OWNER"
        Me.colOWNER_ID_OWNER.ReadOnly = True
        Me.colOWNER_ID_OWNER.Visible = False
        '
        'colCHECK
        '
        Me.colCHECK.FalseValue = "0"
        Me.colCHECK.Frozen = True
        Me.colCHECK.HeaderText = "#"
        Me.colCHECK.Name = "colCHECK"
        Me.colCHECK.ReadOnly = True
        Me.colCHECK.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCHECK.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCHECK.TrueValue = "1"
        Me.colCHECK.Width = 30
        '
        'colSOKIN_STATSU
        '
        Me.colSOKIN_STATSU.DataPropertyName = "SOKIN_STATUS"
        Me.colSOKIN_STATSU.Frozen = True
        Me.colSOKIN_STATSU.HeaderText = "送金状態(契約)"
        Me.colSOKIN_STATSU.Name = "colSOKIN_STATSU"
        Me.colSOKIN_STATSU.ReadOnly = True
        Me.colSOKIN_STATSU.Width = 110
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.Frozen = True
        Me.colBUKKEN_MEI.HeaderText = "物件"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 150
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.Frozen = True
        Me.colROOM_NO.HeaderText = "部屋"
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 60
        '
        'colSOKIN_TOTAL
        '
        Me.colSOKIN_TOTAL.DataPropertyName = "SOKIN_TOTAL"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colSOKIN_TOTAL.DefaultCellStyle = DataGridViewCellStyle8
        Me.colSOKIN_TOTAL.HeaderText = "送金合計額"
        Me.colSOKIN_TOTAL.Name = "colSOKIN_TOTAL"
        Me.colSOKIN_TOTAL.ReadOnly = True
        '
        'colPAY_TOTAL
        '
        Me.colPAY_TOTAL.DataPropertyName = "PAY_TOTAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colPAY_TOTAL.DefaultCellStyle = DataGridViewCellStyle9
        Me.colPAY_TOTAL.HeaderText = "支払合計額"
        Me.colPAY_TOTAL.Name = "colPAY_TOTAL"
        Me.colPAY_TOTAL.ReadOnly = True
        '
        'colKOUJO_TOTAL
        '
        Me.colKOUJO_TOTAL.DataPropertyName = "KOUJO_TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colKOUJO_TOTAL.DefaultCellStyle = DataGridViewCellStyle10
        Me.colKOUJO_TOTAL.HeaderText = "控除合計額"
        Me.colKOUJO_TOTAL.Name = "colKOUJO_TOTAL"
        Me.colKOUJO_TOTAL.ReadOnly = True
        '
        'colBUKKEN_SOKIN
        '
        Me.colBUKKEN_SOKIN.DataPropertyName = "BUKKEN_SOKIN"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colBUKKEN_SOKIN.DefaultCellStyle = DataGridViewCellStyle11
        Me.colBUKKEN_SOKIN.HeaderText = "物件送金額"
        Me.colBUKKEN_SOKIN.Name = "colBUKKEN_SOKIN"
        Me.colBUKKEN_SOKIN.ReadOnly = True
        '
        'colOWN_CLASS_CD
        '
        Me.colOWN_CLASS_CD.DataPropertyName = "OWN_CLASS_CD"
        Me.colOWN_CLASS_CD.HeaderText = "所有形態"
        Me.colOWN_CLASS_CD.Name = "colOWN_CLASS_CD"
        Me.colOWN_CLASS_CD.ReadOnly = True
        Me.colOWN_CLASS_CD.Width = 90
        '
        'colKANRI_KEITAI
        '
        Me.colKANRI_KEITAI.DataPropertyName = "KANRI_KEITAI"
        Me.colKANRI_KEITAI.HeaderText = "管理形態"
        Me.colKANRI_KEITAI.Name = "colKANRI_KEITAI"
        Me.colKANRI_KEITAI.ReadOnly = True
        Me.colKANRI_KEITAI.Width = 90
        '
        'colKASHINUSHI_MEI
        '
        Me.colKASHINUSHI_MEI.DataPropertyName = "KASHINUSHI"
        Me.colKASHINUSHI_MEI.HeaderText = "貸主"
        Me.colKASHINUSHI_MEI.Name = "colKASHINUSHI_MEI"
        Me.colKASHINUSHI_MEI.ReadOnly = True
        Me.colKASHINUSHI_MEI.Width = 120
        '
        'colSOKIN_YOTEI_DATE
        '
        Me.colSOKIN_YOTEI_DATE.DataPropertyName = "SOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.HeaderText = "送金予定日"
        Me.colSOKIN_YOTEI_DATE.Name = "colSOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.ReadOnly = True
        Me.colSOKIN_YOTEI_DATE.Visible = False
        '
        'colOWNER_ID_KY
        '
        Me.colOWNER_ID_KY.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID_KY.HeaderText = "家主ID"
        Me.colOWNER_ID_KY.Name = "colOWNER_ID_KY"
        Me.colOWNER_ID_KY.ReadOnly = True
        Me.colOWNER_ID_KY.Visible = False
        '
        'colKEIYAKU_ID_KY
        '
        Me.colKEIYAKU_ID_KY.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID_KY.HeaderText = "契約ID"
        Me.colKEIYAKU_ID_KY.Name = "colKEIYAKU_ID_KY"
        Me.colKEIYAKU_ID_KY.ReadOnly = True
        Me.colKEIYAKU_ID_KY.Visible = False
        '
        'colKY_SEQ_KY
        '
        Me.colKY_SEQ_KY.DataPropertyName = "KY_SEQ"
        Me.colKY_SEQ_KY.HeaderText = "契約連番"
        Me.colKY_SEQ_KY.Name = "colKY_SEQ_KY"
        Me.colKY_SEQ_KY.ReadOnly = True
        Me.colKY_SEQ_KY.Visible = False
        '
        'colBUKKEN_ID_KY
        '
        Me.colBUKKEN_ID_KY.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID_KY.HeaderText = "Column1"
        Me.colBUKKEN_ID_KY.Name = "colBUKKEN_ID_KY"
        Me.colBUKKEN_ID_KY.ReadOnly = True
        Me.colBUKKEN_ID_KY.Visible = False
        '
        'colROOM_ID_KY
        '
        Me.colROOM_ID_KY.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID_KY.HeaderText = "Column2"
        Me.colROOM_ID_KY.Name = "colROOM_ID_KY"
        Me.colROOM_ID_KY.ReadOnly = True
        Me.colROOM_ID_KY.Visible = False
        '
        'colSOKIN_MEISAI_ID_DETAIL
        '
        Me.colSOKIN_MEISAI_ID_DETAIL.DataPropertyName = "SOKIN_MEISAI_ID"
        Me.colSOKIN_MEISAI_ID_DETAIL.Frozen = True
        Me.colSOKIN_MEISAI_ID_DETAIL.HeaderText = "送金明細ID"
        Me.colSOKIN_MEISAI_ID_DETAIL.Name = "colSOKIN_MEISAI_ID_DETAIL"
        Me.colSOKIN_MEISAI_ID_DETAIL.ReadOnly = True
        Me.colSOKIN_MEISAI_ID_DETAIL.Visible = False
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYU_MONTH.Frozen = True
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        Me.colSEIKYU_MONTH.Width = 70
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.Frozen = True
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.ReadOnly = True
        Me.colNYUKIN_ITEM.Width = 130
        '
        'colSEIKYU_KOUJO_PAY
        '
        Me.colSEIKYU_KOUJO_PAY.DataPropertyName = "SEIKYU_KOUJO"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colSEIKYU_KOUJO_PAY.DefaultCellStyle = DataGridViewCellStyle12
        Me.colSEIKYU_KOUJO_PAY.HeaderText = "請求・控除支払額"
        Me.colSEIKYU_KOUJO_PAY.Name = "colSEIKYU_KOUJO_PAY"
        Me.colSEIKYU_KOUJO_PAY.ReadOnly = True
        Me.colSEIKYU_KOUJO_PAY.Width = 130
        '
        'colSOKIN_GAKU_DETAIL
        '
        Me.colSOKIN_GAKU_DETAIL.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "#,0"
        Me.colSOKIN_GAKU_DETAIL.DefaultCellStyle = DataGridViewCellStyle13
        Me.colSOKIN_GAKU_DETAIL.HeaderText = "送金額"
        Me.colSOKIN_GAKU_DETAIL.Name = "colSOKIN_GAKU_DETAIL"
        Me.colSOKIN_GAKU_DETAIL.ReadOnly = True
        Me.colSOKIN_GAKU_DETAIL.Width = 90
        '
        'colSOKIN_END
        '
        Me.colSOKIN_END.DataPropertyName = "SOKIN_OPE_FLG"
        Me.colSOKIN_END.FalseValue = "0"
        Me.colSOKIN_END.HeaderText = "送金完了"
        Me.colSOKIN_END.Name = "colSOKIN_END"
        Me.colSOKIN_END.ReadOnly = True
        Me.colSOKIN_END.TrueValue = "1"
        Me.colSOKIN_END.Width = 80
        '
        'colSAKUSEI_MOTO_KBN
        '
        Me.colSAKUSEI_MOTO_KBN.DataPropertyName = "SAKUSEI_MOTO_KBN"
        Me.colSAKUSEI_MOTO_KBN.HeaderText = "作成元区分"
        Me.colSAKUSEI_MOTO_KBN.Name = "colSAKUSEI_MOTO_KBN"
        Me.colSAKUSEI_MOTO_KBN.ReadOnly = True
        Me.colSAKUSEI_MOTO_KBN.Visible = False
        '
        'colSAKUSEI_MOTO_ID
        '
        Me.colSAKUSEI_MOTO_ID.DataPropertyName = "SAKUSEI_MOTO_ID"
        Me.colSAKUSEI_MOTO_ID.HeaderText = "作成元ID"
        Me.colSAKUSEI_MOTO_ID.Name = "colSAKUSEI_MOTO_ID"
        Me.colSAKUSEI_MOTO_ID.ReadOnly = True
        Me.colSAKUSEI_MOTO_ID.Visible = False
        '
        'colSAKUSEI_MOTO_SEQ
        '
        Me.colSAKUSEI_MOTO_SEQ.DataPropertyName = "SAKUSEI_MOTO_SEQ"
        Me.colSAKUSEI_MOTO_SEQ.HeaderText = "作成元連番"
        Me.colSAKUSEI_MOTO_SEQ.Name = "colSAKUSEI_MOTO_SEQ"
        Me.colSAKUSEI_MOTO_SEQ.ReadOnly = True
        Me.colSAKUSEI_MOTO_SEQ.Visible = False
        '
        'colOWNER_ID_DETAIL
        '
        Me.colOWNER_ID_DETAIL.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID_DETAIL.HeaderText = "家主ID"
        Me.colOWNER_ID_DETAIL.Name = "colOWNER_ID_DETAIL"
        Me.colOWNER_ID_DETAIL.ReadOnly = True
        Me.colOWNER_ID_DETAIL.Visible = False
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.ReadOnly = True
        Me.colBUKKEN_ID.Visible = False
        '
        'colROOM_ID
        '
        Me.colROOM_ID.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.ReadOnly = True
        Me.colROOM_ID.Visible = False
        '
        'colNYUKIN_GAKU
        '
        Me.colNYUKIN_GAKU.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#,0"
        Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle14
        Me.colNYUKIN_GAKU.HeaderText = "入金額"
        Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
        Me.colNYUKIN_GAKU.ReadOnly = True
        Me.colNYUKIN_GAKU.Width = 90
        '
        'colSOKIN_TAISHO_DATE
        '
        Me.colSOKIN_TAISHO_DATE.DataPropertyName = "SOKIN_TAISHO_DATE"
        Me.colSOKIN_TAISHO_DATE.Frozen = True
        Me.colSOKIN_TAISHO_DATE.HeaderText = "送金対象日"
        Me.colSOKIN_TAISHO_DATE.Name = "colSOKIN_TAISHO_DATE"
        Me.colSOKIN_TAISHO_DATE.ReadOnly = True
        Me.colSOKIN_TAISHO_DATE.Visible = False
        '
        'colOWNER_ID_KOUZA
        '
        Me.colOWNER_ID_KOUZA.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID_KOUZA.Frozen = True
        Me.colOWNER_ID_KOUZA.HeaderText = "家主ID"
        Me.colOWNER_ID_KOUZA.Name = "colOWNER_ID_KOUZA"
        Me.colOWNER_ID_KOUZA.ReadOnly = True
        Me.colOWNER_ID_KOUZA.Visible = False
        '
        'colSOKINSAKI_KOUZA_SEQ
        '
        Me.colSOKINSAKI_KOUZA_SEQ.DataPropertyName = "SOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.Frozen = True
        Me.colSOKINSAKI_KOUZA_SEQ.HeaderText = "送金先口座"
        Me.colSOKINSAKI_KOUZA_SEQ.Name = "colSOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.ReadOnly = True
        Me.colSOKINSAKI_KOUZA_SEQ.Visible = False
        '
        'colOWNER_MEI_KOUZA
        '
        Me.colOWNER_MEI_KOUZA.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI_KOUZA.Frozen = True
        Me.colOWNER_MEI_KOUZA.HeaderText = "家主"
        Me.colOWNER_MEI_KOUZA.Name = "colOWNER_MEI_KOUZA"
        Me.colOWNER_MEI_KOUZA.ReadOnly = True
        Me.colOWNER_MEI_KOUZA.Width = 120
        '
        'colSOKIN_GAKU_KOUZA
        '
        Me.colSOKIN_GAKU_KOUZA.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,0"
        Me.colSOKIN_GAKU_KOUZA.DefaultCellStyle = DataGridViewCellStyle15
        Me.colSOKIN_GAKU_KOUZA.HeaderText = "送金額"
        Me.colSOKIN_GAKU_KOUZA.Name = "colSOKIN_GAKU_KOUZA"
        Me.colSOKIN_GAKU_KOUZA.ReadOnly = True
        Me.colSOKIN_GAKU_KOUZA.Width = 90
        '
        'colFURIKOMI_FEE_KOUZA
        '
        Me.colFURIKOMI_FEE_KOUZA.DataPropertyName = "FURIKOMI_FEE"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,0"
        Me.colFURIKOMI_FEE_KOUZA.DefaultCellStyle = DataGridViewCellStyle16
        Me.colFURIKOMI_FEE_KOUZA.HeaderText = "振込手数料"
        Me.colFURIKOMI_FEE_KOUZA.MaxInputLength = 9
        Me.colFURIKOMI_FEE_KOUZA.Name = "colFURIKOMI_FEE_KOUZA"
        Me.colFURIKOMI_FEE_KOUZA.Width = 90
        '
        'colFURIKOMI_GAKU_KOUZA
        '
        Me.colFURIKOMI_GAKU_KOUZA.DataPropertyName = "FURIKOMI_GAKU"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#,0"
        Me.colFURIKOMI_GAKU_KOUZA.DefaultCellStyle = DataGridViewCellStyle17
        Me.colFURIKOMI_GAKU_KOUZA.HeaderText = "振込額"
        Me.colFURIKOMI_GAKU_KOUZA.Name = "colFURIKOMI_GAKU_KOUZA"
        Me.colFURIKOMI_GAKU_KOUZA.ReadOnly = True
        Me.colFURIKOMI_GAKU_KOUZA.Width = 90
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 120
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.ReadOnly = True
        Me.colKOUZA_KIND.Width = 90
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.ReadOnly = True
        Me.colKOUZA_NO.Width = 90
        '
        'colFEE
        '
        Me.colFEE.DataPropertyName = "FEE"
        Me.colFEE.HeaderText = "振込手数料(初期)"
        Me.colFEE.Name = "colFEE"
        Me.colFEE.ReadOnly = True
        Me.colFEE.Visible = False
        '
        'colCHANGE
        '
        Me.colCHANGE.FalseValue = "0"
        Me.colCHANGE.HeaderText = "変更フラグ"
        Me.colCHANGE.Name = "colCHANGE"
        Me.colCHANGE.ReadOnly = True
        Me.colCHANGE.TrueValue = "1"
        Me.colCHANGE.Visible = False
        '
        'colSOKIN_END_FLG
        '
        Me.colSOKIN_END_FLG.DataPropertyName = "SOKIN_END_FLG"
        Me.colSOKIN_END_FLG.HeaderText = "送金済みフラグ"
        Me.colSOKIN_END_FLG.Name = "colSOKIN_END_FLG"
        Me.colSOKIN_END_FLG.Visible = False
        '
        'frmSokinShuturyoku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 691)
        Me.Controls.Add(Me.lblOWNER_MEI_TO)
        Me.Controls.Add(Me.btnOwnerTo)
        Me.Controls.Add(Me.txtOWNER_ID_TO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblOWNER_MEI_FROM)
        Me.Controls.Add(Me.btnOwnerFrom)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbSOKIN_KAKUTEI)
        Me.Controls.Add(Me.txtOWNER_ID_FROM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSHORI_NENGETSU_TO)
        Me.Controls.Add(Me.txtSHORI_NENGETSU_FROM)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.scSokin)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmSokinShuturyoku"
        Me.Text = "送金データ出力"
        Me.scSokin.Panel1.ResumeLayout(False)
        Me.scSokin.Panel1.PerformLayout()
        Me.scSokin.Panel2.ResumeLayout(False)
        CType(Me.scSokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scSokin.ResumeLayout(False)
        CType(Me.dgvOwnerSokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        CType(Me.dgvKeiyakuSokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.Panel1.ResumeLayout(False)
        Me.SplitContainer3.Panel1.PerformLayout()
        Me.SplitContainer3.Panel2.ResumeLayout(False)
        Me.SplitContainer3.Panel2.PerformLayout()
        CType(Me.SplitContainer3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer3.ResumeLayout(False)
        CType(Me.dgvSokinDetail, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKouzaSokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
