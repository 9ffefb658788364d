<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNyukinSokinList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.cmbNyukinShiteiKbn = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbSokinShiteiKbn = New System.Windows.Forms.ComboBox()
        Me.cmbSeikyuShiteiKbn = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtBukkenNo = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtBukkenMei = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBukkenMeiKana = New System.Windows.Forms.TextBox()
        Me.dgvNyukinSokinList = New System.Windows.Forms.DataGridView()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_TAISHO_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYACHIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtNyukinDateFrom = New REMS.NullableDateTimePicker2()
        Me.txtNyukinDateTo = New REMS.NullableDateTimePicker2()
        Me.txtSokinDateFrom = New REMS.NullableDateTimePicker2()
        Me.txtSokinDateTo = New REMS.NullableDateTimePicker2()
        Me.txtSeikyuDateFrom = New REMS.NullableDateTimePicker2()
        Me.txtSeikyuDateTo = New REMS.NullableDateTimePicker2()
        CType(Me.dgvNyukinSokinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1009, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 14
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(883, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 13
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(757, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 12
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
        Me.btnEnd.Location = New System.Drawing.Point(1135, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 15
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 28)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "入金指定区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNyukinShiteiKbn
        '
        Me.cmbNyukinShiteiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukinShiteiKbn.FormattingEnabled = True
        Me.cmbNyukinShiteiKbn.Location = New System.Drawing.Point(140, 64)
        Me.cmbNyukinShiteiKbn.Name = "cmbNyukinShiteiKbn"
        Me.cmbNyukinShiteiKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbNyukinShiteiKbn.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(459, 65)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 27)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbSokinShiteiKbn
        '
        Me.cmbSokinShiteiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSokinShiteiKbn.FormattingEnabled = True
        Me.cmbSokinShiteiKbn.Location = New System.Drawing.Point(140, 98)
        Me.cmbSokinShiteiKbn.Name = "cmbSokinShiteiKbn"
        Me.cmbSokinShiteiKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbSokinShiteiKbn.TabIndex = 3
        '
        'cmbSeikyuShiteiKbn
        '
        Me.cmbSeikyuShiteiKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeikyuShiteiKbn.FormattingEnabled = True
        Me.cmbSeikyuShiteiKbn.Location = New System.Drawing.Point(140, 132)
        Me.cmbSeikyuShiteiKbn.Name = "cmbSeikyuShiteiKbn"
        Me.cmbSeikyuShiteiKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbSeikyuShiteiKbn.TabIndex = 6
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 28)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "送金指定区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 132)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(87, 28)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "請求指定区分"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(459, 99)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 27)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "～"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(459, 133)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBukkenNo
        '
        Me.txtBukkenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenNo.Location = New System.Drawing.Point(140, 166)
        Me.txtBukkenNo.MaxLength = 9
        Me.txtBukkenNo.Name = "txtBukkenNo"
        Me.txtBukkenNo.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtBukkenNo.TabIndex = 9
        Me.txtBukkenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 166)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "物件番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(320, 166)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "物件名"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukkenMei
        '
        Me.txtBukkenMei.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtBukkenMei.Location = New System.Drawing.Point(380, 166)
        Me.txtBukkenMei.MaxLength = 100
        Me.txtBukkenMei.Name = "txtBukkenMei"
        Me.txtBukkenMei.Size = New System.Drawing.Size(245, 27)
        Me.txtBukkenMei.TabIndex = 10
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(691, 166)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 27)
        Me.Label9.TabIndex = 11
        Me.Label9.Text = "物件カナ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukkenMeiKana
        '
        Me.txtBukkenMeiKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBukkenMeiKana.Location = New System.Drawing.Point(766, 166)
        Me.txtBukkenMeiKana.MaxLength = 100
        Me.txtBukkenMeiKana.Name = "txtBukkenMeiKana"
        Me.txtBukkenMeiKana.Size = New System.Drawing.Size(300, 27)
        Me.txtBukkenMeiKana.TabIndex = 11
        '
        'dgvNyukinSokinList
        '
        Me.dgvNyukinSokinList.AllowUserToAddRows = False
        Me.dgvNyukinSokinList.AllowUserToDeleteRows = False
        Me.dgvNyukinSokinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNyukinSokinList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNyukinSokinList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNyukinSokinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNyukinSokinList.ColumnHeadersHeight = 25
        Me.dgvNyukinSokinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvNyukinSokinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOWNER_MEI, Me.colBUKKEN_NO, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colNYUKIN_ITEM_MEI, Me.colNYUKIN_ITEM_CD, Me.colKYS_MEI, Me.colSEIKYU_MONTH, Me.colSEIKYU_DATE, Me.colSEIKYU_GAKU, Me.colNYUKIN_DATE, Me.colNYUKIN_KBN, Me.colNYUKIN_GAKU, Me.colSOKIN_TAISHO_DATE, Me.colFURIKOMI_GAKU, Me.colYACHIN, Me.colFURIKAE_INFO_MEI})
        Me.dgvNyukinSokinList.EnableHeadersVisualStyles = False
        Me.dgvNyukinSokinList.Location = New System.Drawing.Point(25, 216)
        Me.dgvNyukinSokinList.Name = "dgvNyukinSokinList"
        Me.dgvNyukinSokinList.ReadOnly = True
        Me.dgvNyukinSokinList.RowHeadersVisible = False
        Me.dgvNyukinSokinList.RowHeadersWidth = 51
        Me.dgvNyukinSokinList.RowTemplate.Height = 25
        Me.dgvNyukinSokinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNyukinSokinList.Size = New System.Drawing.Size(1215, 435)
        Me.dgvNyukinSokinList.TabIndex = 33
        Me.dgvNyukinSokinList.TabStop = False
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "家主"
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 115
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        Me.colBUKKEN_NO.HeaderText = "物件番号"
        Me.colBUKKEN_NO.MinimumWidth = 6
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Visible = False
        Me.colBUKKEN_NO.Width = 125
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 90
        '
        'colNYUKIN_ITEM_MEI
        '
        Me.colNYUKIN_ITEM_MEI.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_MEI.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_MEI.MinimumWidth = 6
        Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI.Width = 125
        '
        'colNYUKIN_ITEM_CD
        '
        Me.colNYUKIN_ITEM_CD.DataPropertyName = "NYUKIN_ITEM_CD"
        Me.colNYUKIN_ITEM_CD.HeaderText = "入金項目CD"
        Me.colNYUKIN_ITEM_CD.MinimumWidth = 6
        Me.colNYUKIN_ITEM_CD.Name = "colNYUKIN_ITEM_CD"
        Me.colNYUKIN_ITEM_CD.ReadOnly = True
        Me.colNYUKIN_ITEM_CD.Visible = False
        Me.colNYUKIN_ITEM_CD.Width = 125
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "請求先"
        Me.colKYS_MEI.MinimumWidth = 6
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 125
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.MinimumWidth = 6
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        Me.colSEIKYU_MONTH.Width = 70
        '
        'colSEIKYU_DATE
        '
        Me.colSEIKYU_DATE.DataPropertyName = "SEIKYU_DATE"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colSEIKYU_DATE.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSEIKYU_DATE.HeaderText = "請求締日"
        Me.colSEIKYU_DATE.MinimumWidth = 6
        Me.colSEIKYU_DATE.Name = "colSEIKYU_DATE"
        Me.colSEIKYU_DATE.ReadOnly = True
        Me.colSEIKYU_DATE.Width = 90
        '
        'colSEIKYU_GAKU
        '
        Me.colSEIKYU_GAKU.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSEIKYU_GAKU.HeaderText = "請求額"
        Me.colSEIKYU_GAKU.MinimumWidth = 6
        Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
        Me.colSEIKYU_GAKU.ReadOnly = True
        Me.colSEIKYU_GAKU.Width = 80
        '
        'colNYUKIN_DATE
        '
        Me.colNYUKIN_DATE.DataPropertyName = "NYUKIN_DATE"
        Me.colNYUKIN_DATE.HeaderText = "入金日"
        Me.colNYUKIN_DATE.MinimumWidth = 6
        Me.colNYUKIN_DATE.Name = "colNYUKIN_DATE"
        Me.colNYUKIN_DATE.ReadOnly = True
        Me.colNYUKIN_DATE.Width = 90
        '
        'colNYUKIN_KBN
        '
        Me.colNYUKIN_KBN.DataPropertyName = "NYUKIN_KBN"
        Me.colNYUKIN_KBN.HeaderText = "入金区分"
        Me.colNYUKIN_KBN.MinimumWidth = 6
        Me.colNYUKIN_KBN.Name = "colNYUKIN_KBN"
        Me.colNYUKIN_KBN.ReadOnly = True
        Me.colNYUKIN_KBN.Width = 80
        '
        'colNYUKIN_GAKU
        '
        Me.colNYUKIN_GAKU.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle4
        Me.colNYUKIN_GAKU.HeaderText = "入金額"
        Me.colNYUKIN_GAKU.MinimumWidth = 6
        Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
        Me.colNYUKIN_GAKU.ReadOnly = True
        Me.colNYUKIN_GAKU.Width = 80
        '
        'colSOKIN_TAISHO_DATE
        '
        Me.colSOKIN_TAISHO_DATE.DataPropertyName = "SOKIN_DATE"
        Me.colSOKIN_TAISHO_DATE.HeaderText = "送金日"
        Me.colSOKIN_TAISHO_DATE.MinimumWidth = 6
        Me.colSOKIN_TAISHO_DATE.Name = "colSOKIN_TAISHO_DATE"
        Me.colSOKIN_TAISHO_DATE.ReadOnly = True
        Me.colSOKIN_TAISHO_DATE.Width = 90
        '
        'colFURIKOMI_GAKU
        '
        Me.colFURIKOMI_GAKU.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colFURIKOMI_GAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colFURIKOMI_GAKU.HeaderText = "送金額"
        Me.colFURIKOMI_GAKU.MinimumWidth = 6
        Me.colFURIKOMI_GAKU.Name = "colFURIKOMI_GAKU"
        Me.colFURIKOMI_GAKU.ReadOnly = True
        Me.colFURIKOMI_GAKU.Width = 80
        '
        'colYACHIN
        '
        Me.colYACHIN.DataPropertyName = "YACHIN"
        Me.colYACHIN.HeaderText = "家賃入金口座"
        Me.colYACHIN.Name = "colYACHIN"
        Me.colYACHIN.ReadOnly = True
        Me.colYACHIN.Width = 150
        '
        'colFURIKAE_INFO_MEI
        '
        Me.colFURIKAE_INFO_MEI.DataPropertyName = "FURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.HeaderText = "口座振替"
        Me.colFURIKAE_INFO_MEI.Name = "colFURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.ReadOnly = True
        '
        'txtNyukinDateFrom
        '
        Me.txtNyukinDateFrom.CustomFormat = "yyyy/MM/dd"
        Me.txtNyukinDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukinDateFrom.Location = New System.Drawing.Point(320, 65)
        Me.txtNyukinDateFrom.Name = "txtNyukinDateFrom"
        Me.txtNyukinDateFrom.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukinDateFrom.TabIndex = 1
        Me.txtNyukinDateFrom.Value = Nothing
        '
        'txtNyukinDateTo
        '
        Me.txtNyukinDateTo.CustomFormat = "yyyy/MM/dd"
        Me.txtNyukinDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukinDateTo.Location = New System.Drawing.Point(492, 65)
        Me.txtNyukinDateTo.Name = "txtNyukinDateTo"
        Me.txtNyukinDateTo.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukinDateTo.TabIndex = 2
        Me.txtNyukinDateTo.Value = Nothing
        '
        'txtSokinDateFrom
        '
        Me.txtSokinDateFrom.CustomFormat = "yyyy/MM/dd"
        Me.txtSokinDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinDateFrom.Location = New System.Drawing.Point(320, 99)
        Me.txtSokinDateFrom.Name = "txtSokinDateFrom"
        Me.txtSokinDateFrom.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinDateFrom.TabIndex = 4
        Me.txtSokinDateFrom.Value = Nothing
        '
        'txtSokinDateTo
        '
        Me.txtSokinDateTo.CustomFormat = "yyyy/MM/dd"
        Me.txtSokinDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinDateTo.Location = New System.Drawing.Point(492, 99)
        Me.txtSokinDateTo.Name = "txtSokinDateTo"
        Me.txtSokinDateTo.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinDateTo.TabIndex = 5
        Me.txtSokinDateTo.Value = Nothing
        '
        'txtSeikyuDateFrom
        '
        Me.txtSeikyuDateFrom.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyuDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuDateFrom.Location = New System.Drawing.Point(320, 133)
        Me.txtSeikyuDateFrom.Name = "txtSeikyuDateFrom"
        Me.txtSeikyuDateFrom.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuDateFrom.TabIndex = 7
        Me.txtSeikyuDateFrom.Value = Nothing
        '
        'txtSeikyuDateTo
        '
        Me.txtSeikyuDateTo.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyuDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuDateTo.Location = New System.Drawing.Point(492, 133)
        Me.txtSeikyuDateTo.Name = "txtSeikyuDateTo"
        Me.txtSeikyuDateTo.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuDateTo.TabIndex = 8
        Me.txtSeikyuDateTo.Value = Nothing
        '
        'frmNyukinSokinList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.txtSeikyuDateTo)
        Me.Controls.Add(Me.txtSeikyuDateFrom)
        Me.Controls.Add(Me.txtSokinDateTo)
        Me.Controls.Add(Me.txtSokinDateFrom)
        Me.Controls.Add(Me.txtNyukinDateTo)
        Me.Controls.Add(Me.txtNyukinDateFrom)
        Me.Controls.Add(Me.dgvNyukinSokinList)
        Me.Controls.Add(Me.txtBukkenMeiKana)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtBukkenMei)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtBukkenNo)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSeikyuShiteiKbn)
        Me.Controls.Add(Me.cmbSokinShiteiKbn)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmbNyukinShiteiKbn)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmNyukinSokinList"
        Me.Text = "入金・送金一覧"
        CType(Me.dgvNyukinSokinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents cmbNyukinShiteiKbn As ComboBox
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbSokinShiteiKbn As ComboBox
    Friend WithEvents cmbSeikyuShiteiKbn As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtBukkenNo As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtBukkenMei As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtBukkenMeiKana As TextBox
    Friend WithEvents dgvNyukinSokinList As DataGridView
    Friend WithEvents txtNyukinDateFrom As NullableDateTimePicker2
    Friend WithEvents txtNyukinDateTo As NullableDateTimePicker2
    Friend WithEvents txtSokinDateFrom As NullableDateTimePicker2
    Friend WithEvents txtSokinDateTo As NullableDateTimePicker2
    Friend WithEvents txtSeikyuDateFrom As NullableDateTimePicker2
    Friend WithEvents txtSeikyuDateTo As NullableDateTimePicker2
    Friend WithEvents colRCV_KOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents Column1 As DataGridViewTextBoxColumn
    Friend WithEvents Column2 As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_CD As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_TAISHO_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colYACHIN As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_MEI As DataGridViewTextBoxColumn
End Class
