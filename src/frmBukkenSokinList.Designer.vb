<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmBukkenSokinList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim HeaderCell1 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell2 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell3 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell4 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell5 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell6 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell7 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell8 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell9 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell10 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell11 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblBukkenMei = New System.Windows.Forms.Label()
        Me.txtSokinYoteiDateFrom = New REMS.NullableDateTimePicker2()
        Me.btnBukkenSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtSokinYoteiDateTo = New REMS.NullableDateTimePicker2()
        Me.txtBukkenNo = New System.Windows.Forms.TextBox()
        Me.dgvBukkenSokinList = New REMS.CustomHeaderDataGridView()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_YOTEI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTSUJO_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHENKIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOJO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTESURYO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMIGAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.lblOWNER_MEI = New System.Windows.Forms.Label()
        Me.btnOwnerSearch = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblFurikomiGaku_Gokei = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        CType(Me.dgvBukkenSokinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBukkenMei
        '
        Me.lblBukkenMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukkenMei.Location = New System.Drawing.Point(248, 97)
        Me.lblBukkenMei.Name = "lblBukkenMei"
        Me.lblBukkenMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukkenMei.Size = New System.Drawing.Size(400, 27)
        Me.lblBukkenMei.TabIndex = 3
        Me.lblBukkenMei.Text = "物件名"
        Me.lblBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSokinYoteiDateFrom
        '
        Me.txtSokinYoteiDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinYoteiDateFrom.Location = New System.Drawing.Point(109, 130)
        Me.txtSokinYoteiDateFrom.Name = "txtSokinYoteiDateFrom"
        Me.txtSokinYoteiDateFrom.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinYoteiDateFrom.TabIndex = 4
        Me.txtSokinYoteiDateFrom.Value = Nothing
        '
        'btnBukkenSearch
        '
        Me.btnBukkenSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenSearch.Location = New System.Drawing.Point(215, 97)
        Me.btnBukkenSearch.Name = "btnBukkenSearch"
        Me.btnBukkenSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnBukkenSearch.TabIndex = 3
        Me.btnBukkenSearch.Text = "🔍"
        Me.btnBukkenSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(25, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "物件番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1009, 13)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 8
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
        Me.btnClear.Location = New System.Drawing.Point(883, 13)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 7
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
        Me.btnSearch.Location = New System.Drawing.Point(757, 13)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 6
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
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 27)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "送金予定日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(248, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "~"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSokinYoteiDateTo
        '
        Me.txtSokinYoteiDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinYoteiDateTo.Location = New System.Drawing.Point(281, 130)
        Me.txtSokinYoteiDateTo.Name = "txtSokinYoteiDateTo"
        Me.txtSokinYoteiDateTo.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinYoteiDateTo.TabIndex = 5
        Me.txtSokinYoteiDateTo.Value = Nothing
        '
        'txtBukkenNo
        '
        Me.txtBukkenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenNo.Location = New System.Drawing.Point(109, 97)
        Me.txtBukkenNo.MaxLength = 9
        Me.txtBukkenNo.Name = "txtBukkenNo"
        Me.txtBukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtBukkenNo.TabIndex = 2
        Me.txtBukkenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'dgvBukkenSokinList
        '
        Me.dgvBukkenSokinList.AllowUserToAddRows = False
        Me.dgvBukkenSokinList.AllowUserToDeleteRows = False
        Me.dgvBukkenSokinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBukkenSokinList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBukkenSokinList.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvBukkenSokinList.ColumnHeaderRowCount = 2
        Me.dgvBukkenSokinList.ColumnHeaderRowHeight = 20
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukkenSokinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBukkenSokinList.ColumnHeadersHeight = 40
        Me.dgvBukkenSokinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBukkenSokinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_NO, Me.colBUKKEN_MEI, Me.colOWNER_NO, Me.colOWNER_MEI, Me.colSOKIN_YOTEI_DATE, Me.colBANK_MEI_KANA, Me.colBRANCH_MEI_KANA, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colKOUZA_MEIGI_KANA, Me.colTSUJO_MONTH, Me.colHENKIN, Me.colKOJO, Me.colTESURYO, Me.colFURIKOMIGAKU})
        HeaderCell1.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell1.Column = 0
        HeaderCell1.ColumnSpan = 1
        HeaderCell1.ForeColor = System.Drawing.Color.Empty
        HeaderCell1.Row = 0
        HeaderCell1.RowSpan = 2
        HeaderCell1.SortVisible = False
        HeaderCell1.Text = "物件No"
        HeaderCell1.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell1.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell2.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell2.Column = 1
        HeaderCell2.ColumnSpan = 1
        HeaderCell2.ForeColor = System.Drawing.Color.Empty
        HeaderCell2.Row = 0
        HeaderCell2.RowSpan = 2
        HeaderCell2.SortVisible = False
        HeaderCell2.Text = "物件名"
        HeaderCell2.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell2.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell3.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell3.Column = 2
        HeaderCell3.ColumnSpan = 1
        HeaderCell3.ForeColor = System.Drawing.Color.Empty
        HeaderCell3.Row = 0
        HeaderCell3.RowSpan = 2
        HeaderCell3.SortVisible = False
        HeaderCell3.Text = "家主No"
        HeaderCell3.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell3.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell4.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell4.Column = 3
        HeaderCell4.ColumnSpan = 1
        HeaderCell4.ForeColor = System.Drawing.Color.Empty
        HeaderCell4.Row = 0
        HeaderCell4.RowSpan = 2
        HeaderCell4.SortVisible = False
        HeaderCell4.Text = "家主名"
        HeaderCell4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell5.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell5.Column = 4
        HeaderCell5.ColumnSpan = 1
        HeaderCell5.ForeColor = System.Drawing.Color.Empty
        HeaderCell5.Row = 0
        HeaderCell5.RowSpan = 2
        HeaderCell5.SortVisible = False
        HeaderCell5.Text = "送金予定日"
        HeaderCell5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell6.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell6.Column = 5
        HeaderCell6.ColumnSpan = 5
        HeaderCell6.ForeColor = System.Drawing.Color.Empty
        HeaderCell6.Row = 0
        HeaderCell6.RowSpan = 1
        HeaderCell6.SortVisible = False
        HeaderCell6.Text = "送金先口座"
        HeaderCell6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell7.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell7.Column = 10
        HeaderCell7.ColumnSpan = 1
        HeaderCell7.ForeColor = System.Drawing.Color.Empty
        HeaderCell7.Row = 0
        HeaderCell7.RowSpan = 1
        HeaderCell7.SortVisible = False
        HeaderCell7.Text = "通常月"
        HeaderCell7.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell7.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell8.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell8.Column = 11
        HeaderCell8.ColumnSpan = 1
        HeaderCell8.ForeColor = System.Drawing.Color.Empty
        HeaderCell8.Row = 0
        HeaderCell8.RowSpan = 1
        HeaderCell8.SortVisible = False
        HeaderCell8.Text = "返金"
        HeaderCell8.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell8.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell9.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell9.Column = 12
        HeaderCell9.ColumnSpan = 1
        HeaderCell9.ForeColor = System.Drawing.Color.Empty
        HeaderCell9.Row = 0
        HeaderCell9.RowSpan = 1
        HeaderCell9.SortVisible = False
        HeaderCell9.Text = "控除"
        HeaderCell9.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell9.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell10.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell10.Column = 13
        HeaderCell10.ColumnSpan = 1
        HeaderCell10.ForeColor = System.Drawing.Color.Empty
        HeaderCell10.Row = 0
        HeaderCell10.RowSpan = 2
        HeaderCell10.SortVisible = False
        HeaderCell10.Text = "手数料"
        HeaderCell10.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell10.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell11.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell11.Column = 14
        HeaderCell11.ColumnSpan = 1
        HeaderCell11.ForeColor = System.Drawing.Color.Empty
        HeaderCell11.Row = 0
        HeaderCell11.RowSpan = 2
        HeaderCell11.SortVisible = False
        HeaderCell11.Text = "振込額"
        HeaderCell11.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell11.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell1)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell2)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell3)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell4)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell5)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell6)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell7)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell8)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell9)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell10)
        Me.dgvBukkenSokinList.HeaderCells.Add(HeaderCell11)
        Me.dgvBukkenSokinList.Location = New System.Drawing.Point(25, 175)
        Me.dgvBukkenSokinList.Name = "dgvBukkenSokinList"
        Me.dgvBukkenSokinList.ReadOnly = True
        Me.dgvBukkenSokinList.RowHeadersVisible = False
        Me.dgvBukkenSokinList.RowHeadersWidth = 51
        Me.dgvBukkenSokinList.RowTemplate.Height = 25
        Me.dgvBukkenSokinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukkenSokinList.Size = New System.Drawing.Size(1215, 480)
        Me.dgvBukkenSokinList.TabIndex = 84
        Me.dgvBukkenSokinList.TabStop = False
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        Me.colBUKKEN_NO.HeaderText = "物件No"
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Width = 70
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colOWNER_NO
        '
        Me.colOWNER_NO.DataPropertyName = "OWNER_ID"
        Me.colOWNER_NO.HeaderText = "家主No"
        Me.colOWNER_NO.Name = "colOWNER_NO"
        Me.colOWNER_NO.ReadOnly = True
        Me.colOWNER_NO.Width = 70
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "家主名"
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colOWNER_MEI.Width = 150
        '
        'colSOKIN_YOTEI_DATE
        '
        Me.colSOKIN_YOTEI_DATE.DataPropertyName = "SOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.HeaderText = "送金予定日"
        Me.colSOKIN_YOTEI_DATE.Name = "colSOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.ReadOnly = True
        '
        'colBANK_MEI_KANA
        '
        Me.colBANK_MEI_KANA.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI_KANA.HeaderText = "金融機関名"
        Me.colBANK_MEI_KANA.Name = "colBANK_MEI_KANA"
        Me.colBANK_MEI_KANA.ReadOnly = True
        Me.colBANK_MEI_KANA.Width = 120
        '
        'colBRANCH_MEI_KANA
        '
        Me.colBRANCH_MEI_KANA.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI_KANA.HeaderText = "支店名"
        Me.colBRANCH_MEI_KANA.Name = "colBRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.ReadOnly = True
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.ReadOnly = True
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.ReadOnly = True
        Me.colKOUZA_NO.Width = 90
        '
        'colKOUZA_MEIGI_KANA
        '
        Me.colKOUZA_MEIGI_KANA.DataPropertyName = "RCV_KOUZA_MEIGI_KANA"
        Me.colKOUZA_MEIGI_KANA.HeaderText = "口座名義カナ"
        Me.colKOUZA_MEIGI_KANA.Name = "colKOUZA_MEIGI_KANA"
        Me.colKOUZA_MEIGI_KANA.ReadOnly = True
        Me.colKOUZA_MEIGI_KANA.Width = 120
        '
        'colTSUJO_MONTH
        '
        Me.colTSUJO_MONTH.DataPropertyName = "SOUKIN"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colTSUJO_MONTH.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTSUJO_MONTH.HeaderText = "入金項目"
        Me.colTSUJO_MONTH.MinimumWidth = 6
        Me.colTSUJO_MONTH.Name = "colTSUJO_MONTH"
        Me.colTSUJO_MONTH.ReadOnly = True
        Me.colTSUJO_MONTH.Width = 80
        '
        'colHENKIN
        '
        Me.colHENKIN.DataPropertyName = "HENKIN"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colHENKIN.DefaultCellStyle = DataGridViewCellStyle3
        Me.colHENKIN.HeaderText = "入金項目"
        Me.colHENKIN.MinimumWidth = 6
        Me.colHENKIN.Name = "colHENKIN"
        Me.colHENKIN.ReadOnly = True
        Me.colHENKIN.Width = 80
        '
        'colKOJO
        '
        Me.colKOJO.DataPropertyName = "KOUJO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colKOJO.DefaultCellStyle = DataGridViewCellStyle4
        Me.colKOJO.HeaderText = "入金項目"
        Me.colKOJO.MinimumWidth = 6
        Me.colKOJO.Name = "colKOJO"
        Me.colKOJO.ReadOnly = True
        Me.colKOJO.Width = 80
        '
        'colTESURYO
        '
        Me.colTESURYO.DataPropertyName = "FEE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colTESURYO.DefaultCellStyle = DataGridViewCellStyle5
        Me.colTESURYO.HeaderText = "手数料"
        Me.colTESURYO.Name = "colTESURYO"
        Me.colTESURYO.ReadOnly = True
        Me.colTESURYO.Width = 80
        '
        'colFURIKOMIGAKU
        '
        Me.colFURIKOMIGAKU.DataPropertyName = "FURIKOMI_GAK"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colFURIKOMIGAKU.DefaultCellStyle = DataGridViewCellStyle6
        Me.colFURIKOMIGAKU.HeaderText = "振込額"
        Me.colFURIKOMIGAKU.Name = "colFURIKOMIGAKU"
        Me.colFURIKOMIGAKU.ReadOnly = True
        Me.colFURIKOMIGAKU.Width = 120
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(109, 64)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 0
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOWNER_MEI
        '
        Me.lblOWNER_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(248, 64)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(400, 27)
        Me.lblOWNER_MEI.TabIndex = 1
        Me.lblOWNER_MEI.Text = "家主名"
        Me.lblOWNER_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(215, 64)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 1
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label5.Location = New System.Drawing.Point(25, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "家主"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(900, 135)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 20)
        Me.Label16.TabIndex = 163
        Me.Label16.Text = "振込額合計"
        '
        'lblFurikomiGaku_Gokei
        '
        Me.lblFurikomiGaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblFurikomiGaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFurikomiGaku_Gokei.Location = New System.Drawing.Point(980, 132)
        Me.lblFurikomiGaku_Gokei.Name = "lblFurikomiGaku_Gokei"
        Me.lblFurikomiGaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFurikomiGaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblFurikomiGaku_Gokei.TabIndex = 162
        Me.lblFurikomiGaku_Gokei.Text = "10,000"
        Me.lblFurikomiGaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(1120, 135)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 20)
        Me.Label15.TabIndex = 161
        Me.Label15.Text = "件数"
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowCount.Location = New System.Drawing.Point(1160, 132)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRowCount.Size = New System.Drawing.Size(80, 27)
        Me.lblRowCount.TabIndex = 160
        Me.lblRowCount.Text = "10,000"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'frmBukkenSokinList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblFurikomiGaku_Gokei)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.lblOWNER_MEI)
        Me.Controls.Add(Me.btnOwnerSearch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtBukkenNo)
        Me.Controls.Add(Me.txtSokinYoteiDateTo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblBukkenMei)
        Me.Controls.Add(Me.txtSokinYoteiDateFrom)
        Me.Controls.Add(Me.btnBukkenSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.dgvBukkenSokinList)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmBukkenSokinList"
        Me.Text = "物件別送金一覧"
        CType(Me.dgvBukkenSokinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblBukkenMei As Label
    Friend WithEvents txtSokinYoteiDateFrom As NullableDateTimePicker2
    Friend WithEvents btnBukkenSearch As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtSokinYoteiDateTo As NullableDateTimePicker2
    Friend WithEvents txtBukkenNo As TextBox
    Friend WithEvents dgvBukkenSokinList As CustomHeaderDataGridView
    Friend WithEvents txtOWNER_ID As TextBox
    Friend WithEvents lblOWNER_MEI As Label
    Friend WithEvents btnOwnerSearch As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_NO As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_YOTEI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colTSUJO_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colHENKIN As DataGridViewTextBoxColumn
    Friend WithEvents colKOJO As DataGridViewTextBoxColumn
    Friend WithEvents colTESURYO As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMIGAKU As DataGridViewTextBoxColumn
    Friend WithEvents Label16 As Label
    Friend WithEvents lblFurikomiGaku_Gokei As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents lblRowCount As Label
End Class
