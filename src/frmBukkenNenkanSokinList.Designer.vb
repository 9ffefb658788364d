<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBukkenNenkanSokinList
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
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim HeaderCell1 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell2 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell3 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell4 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell5 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell6 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell7 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell8 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell9 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnBukkenSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtSokinDate = New REMS.NullableDateTimePicker2()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblBukkenMei = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvBukkenSokinList = New System.Windows.Forms.DataGridView()
        Me.dgvNenkanSokinList = New REMS.CustomHeaderDataGridView()
        Me.txtBukkenNo = New System.Windows.Forms.TextBox()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.lblOWNER_MEI = New System.Windows.Forms.Label()
        Me.btnOwnerSearch = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.colBukken_mei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoom_no = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSokin_gaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFurikomi_fee = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFurikomi_gaku1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukken_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoom_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwner_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOrd = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukkenMei_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRoomNo_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwnerMei_sokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSokin_tsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTsujo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSokin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKojo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFurikomi_gaku2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvBukkenSokinList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvNenkanSokinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnBukkenSearch
        '
        Me.btnBukkenSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenSearch.Location = New System.Drawing.Point(219, 97)
        Me.btnBukkenSearch.Name = "btnBukkenSearch"
        Me.btnBukkenSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnBukkenSearch.TabIndex = 3
        Me.btnBukkenSearch.Text = "🔍"
        Me.btnBukkenSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(25, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 1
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
        Me.btnCsv.Location = New System.Drawing.Point(1011, 13)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 7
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
        Me.btnClear.Location = New System.Drawing.Point(885, 13)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 6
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
        Me.btnSearch.Location = New System.Drawing.Point(759, 13)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 5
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
        'txtSokinDate
        '
        Me.txtSokinDate.CustomFormat = "yyyy/MM"
        Me.txtSokinDate.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinDate.Location = New System.Drawing.Point(113, 130)
        Me.txtSokinDate.Name = "txtSokinDate"
        Me.txtSokinDate.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinDate.TabIndex = 4
        Me.txtSokinDate.Value = New Date(2022, 8, 18, 23, 23, 35, 467)
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "送金日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukkenMei
        '
        Me.lblBukkenMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukkenMei.Location = New System.Drawing.Point(252, 97)
        Me.lblBukkenMei.Name = "lblBukkenMei"
        Me.lblBukkenMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukkenMei.Size = New System.Drawing.Size(400, 27)
        Me.lblBukkenMei.TabIndex = 72
        Me.lblBukkenMei.Text = "物件名"
        Me.lblBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(252, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(82, 27)
        Me.Label3.TabIndex = 73
        Me.Label3.Text = "までの1年間"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvBukkenSokinList
        '
        Me.dgvBukkenSokinList.AllowUserToAddRows = False
        Me.dgvBukkenSokinList.AllowUserToDeleteRows = False
        Me.dgvBukkenSokinList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukkenSokinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvBukkenSokinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBukkenSokinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBukken_mei, Me.colRoom_no, Me.colSokin_gaku, Me.colFurikomi_fee, Me.colFurikomi_gaku1, Me.colKeiyaku_ID, Me.colBukken_ID, Me.colRoom_ID, Me.colOwner_ID})
        Me.dgvBukkenSokinList.EnableHeadersVisualStyles = False
        Me.dgvBukkenSokinList.Location = New System.Drawing.Point(25, 170)
        Me.dgvBukkenSokinList.MultiSelect = False
        Me.dgvBukkenSokinList.Name = "dgvBukkenSokinList"
        Me.dgvBukkenSokinList.ReadOnly = True
        Me.dgvBukkenSokinList.RowHeadersVisible = False
        Me.dgvBukkenSokinList.RowTemplate.Height = 25
        Me.dgvBukkenSokinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukkenSokinList.Size = New System.Drawing.Size(565, 440)
        Me.dgvBukkenSokinList.TabIndex = 74
        Me.dgvBukkenSokinList.TabStop = False
        '
        'dgvNenkanSokinList
        '
        Me.dgvNenkanSokinList.AllowUserToAddRows = False
        Me.dgvNenkanSokinList.AllowUserToDeleteRows = False
        Me.dgvNenkanSokinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNenkanSokinList.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvNenkanSokinList.ColumnHeaderRowCount = 2
        Me.dgvNenkanSokinList.ColumnHeaderRowHeight = 20
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Honeydew
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNenkanSokinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvNenkanSokinList.ColumnHeadersHeight = 40
        Me.dgvNenkanSokinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvNenkanSokinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOrd, Me.colBukkenMei_sokin, Me.colRoomNo_sokin, Me.colOwnerMei_sokin, Me.colSokin_tsuki, Me.colTsujo, Me.colSokin, Me.colKojo, Me.colTesuryo, Me.colFurikomi_gaku2})
        Me.dgvNenkanSokinList.EnableHeadersVisualStyles = False
        HeaderCell1.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell1.Column = 1
        HeaderCell1.ColumnSpan = 1
        HeaderCell1.ForeColor = System.Drawing.Color.Empty
        HeaderCell1.Row = 0
        HeaderCell1.RowSpan = 2
        HeaderCell1.SortVisible = False
        HeaderCell1.Text = "物件名"
        HeaderCell1.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell1.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell2.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell2.Column = 2
        HeaderCell2.ColumnSpan = 1
        HeaderCell2.ForeColor = System.Drawing.Color.Empty
        HeaderCell2.Row = 0
        HeaderCell2.RowSpan = 2
        HeaderCell2.SortVisible = False
        HeaderCell2.Text = "部屋番号"
        HeaderCell2.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell2.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell3.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell3.Column = 3
        HeaderCell3.ColumnSpan = 1
        HeaderCell3.ForeColor = System.Drawing.Color.Empty
        HeaderCell3.Row = 0
        HeaderCell3.RowSpan = 2
        HeaderCell3.SortVisible = False
        HeaderCell3.Text = "家主名"
        HeaderCell3.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell3.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell4.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell4.Column = 4
        HeaderCell4.ColumnSpan = 1
        HeaderCell4.ForeColor = System.Drawing.Color.Empty
        HeaderCell4.Row = 0
        HeaderCell4.RowSpan = 2
        HeaderCell4.SortVisible = False
        HeaderCell4.Text = "送金年月"
        HeaderCell4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell5.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell5.Column = 5
        HeaderCell5.ColumnSpan = 1
        HeaderCell5.ForeColor = System.Drawing.Color.Empty
        HeaderCell5.Row = 0
        HeaderCell5.RowSpan = 1
        HeaderCell5.SortVisible = False
        HeaderCell5.Text = "通常"
        HeaderCell5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell6.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell6.Column = 6
        HeaderCell6.ColumnSpan = 1
        HeaderCell6.ForeColor = System.Drawing.Color.Empty
        HeaderCell6.Row = 0
        HeaderCell6.RowSpan = 1
        HeaderCell6.SortVisible = False
        HeaderCell6.Text = "返金"
        HeaderCell6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell7.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell7.Column = 7
        HeaderCell7.ColumnSpan = 1
        HeaderCell7.ForeColor = System.Drawing.Color.Empty
        HeaderCell7.Row = 0
        HeaderCell7.RowSpan = 1
        HeaderCell7.SortVisible = False
        HeaderCell7.Text = "控除"
        HeaderCell7.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell7.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell8.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell8.Column = 8
        HeaderCell8.ColumnSpan = 1
        HeaderCell8.ForeColor = System.Drawing.Color.Empty
        HeaderCell8.Row = 0
        HeaderCell8.RowSpan = 2
        HeaderCell8.SortVisible = False
        HeaderCell8.Text = "手数料"
        HeaderCell8.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell8.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell9.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell9.Column = 9
        HeaderCell9.ColumnSpan = 1
        HeaderCell9.ForeColor = System.Drawing.Color.Empty
        HeaderCell9.Row = 0
        HeaderCell9.RowSpan = 2
        HeaderCell9.SortVisible = False
        HeaderCell9.Text = "振込額"
        HeaderCell9.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell9.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell1)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell2)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell3)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell4)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell5)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell6)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell7)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell8)
        Me.dgvNenkanSokinList.HeaderCells.Add(HeaderCell9)
        Me.dgvNenkanSokinList.Location = New System.Drawing.Point(617, 170)
        Me.dgvNenkanSokinList.MultiSelect = False
        Me.dgvNenkanSokinList.Name = "dgvNenkanSokinList"
        Me.dgvNenkanSokinList.ReadOnly = True
        Me.dgvNenkanSokinList.RowHeadersVisible = False
        Me.dgvNenkanSokinList.RowTemplate.Height = 25
        Me.dgvNenkanSokinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNenkanSokinList.Size = New System.Drawing.Size(624, 440)
        Me.dgvNenkanSokinList.TabIndex = 75
        Me.dgvNenkanSokinList.TabStop = False
        '
        'txtBukkenNo
        '
        Me.txtBukkenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenNo.Location = New System.Drawing.Point(113, 97)
        Me.txtBukkenNo.MaxLength = 9
        Me.txtBukkenNo.Name = "txtBukkenNo"
        Me.txtBukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtBukkenNo.TabIndex = 2
        Me.txtBukkenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnOutput.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOutput.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnOutput.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnOutput.Location = New System.Drawing.Point(1137, 624)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(105, 35)
        Me.btnOutput.TabIndex = 9
        Me.btnOutput.Text = "印刷"
        Me.btnOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(113, 64)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 0
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblOWNER_MEI
        '
        Me.lblOWNER_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(252, 64)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(400, 27)
        Me.lblOWNER_MEI.TabIndex = 90
        Me.lblOWNER_MEI.Text = "家主名"
        Me.lblOWNER_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(219, 64)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 1
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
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
        'colBukken_mei
        '
        Me.colBukken_mei.DataPropertyName = "BUKKEN_MEI"
        Me.colBukken_mei.Frozen = True
        Me.colBukken_mei.HeaderText = "物件名"
        Me.colBukken_mei.Name = "colBukken_mei"
        Me.colBukken_mei.ReadOnly = True
        Me.colBukken_mei.Width = 175
        '
        'colRoom_no
        '
        Me.colRoom_no.DataPropertyName = "ROOM_NO"
        Me.colRoom_no.Frozen = True
        Me.colRoom_no.HeaderText = "部屋番号"
        Me.colRoom_no.Name = "colRoom_no"
        Me.colRoom_no.ReadOnly = True
        Me.colRoom_no.Width = 90
        '
        'colSokin_gaku
        '
        Me.colSokin_gaku.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle1.Format = "#,0"
        Me.colSokin_gaku.DefaultCellStyle = DataGridViewCellStyle1
        Me.colSokin_gaku.HeaderText = "送金額"
        Me.colSokin_gaku.Name = "colSokin_gaku"
        Me.colSokin_gaku.ReadOnly = True
        Me.colSokin_gaku.Width = 90
        '
        'colFurikomi_fee
        '
        Me.colFurikomi_fee.DataPropertyName = "FURIKOMI_FEE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colFurikomi_fee.DefaultCellStyle = DataGridViewCellStyle3
        Me.colFurikomi_fee.HeaderText = "振込手数料"
        Me.colFurikomi_fee.Name = "colFurikomi_fee"
        Me.colFurikomi_fee.ReadOnly = True
        '
        'colFurikomi_gaku1
        '
        Me.colFurikomi_gaku1.DataPropertyName = "FURIKOMI_GAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colFurikomi_gaku1.DefaultCellStyle = DataGridViewCellStyle4
        Me.colFurikomi_gaku1.HeaderText = "振込額"
        Me.colFurikomi_gaku1.Name = "colFurikomi_gaku1"
        Me.colFurikomi_gaku1.ReadOnly = True
        Me.colFurikomi_gaku1.Width = 90
        '
        'colKeiyaku_ID
        '
        Me.colKeiyaku_ID.HeaderText = "契約ID"
        Me.colKeiyaku_ID.Name = "colKeiyaku_ID"
        Me.colKeiyaku_ID.ReadOnly = True
        Me.colKeiyaku_ID.Visible = False
        '
        'colBukken_ID
        '
        Me.colBukken_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBukken_ID.HeaderText = "物件ID"
        Me.colBukken_ID.Name = "colBukken_ID"
        Me.colBukken_ID.ReadOnly = True
        Me.colBukken_ID.Visible = False
        '
        'colRoom_ID
        '
        Me.colRoom_ID.DataPropertyName = "ROOM_ID"
        Me.colRoom_ID.HeaderText = "部屋ID"
        Me.colRoom_ID.Name = "colRoom_ID"
        Me.colRoom_ID.ReadOnly = True
        Me.colRoom_ID.Visible = False
        '
        'colOwner_ID
        '
        Me.colOwner_ID.DataPropertyName = "OWNER_ID"
        Me.colOwner_ID.HeaderText = "家主ID"
        Me.colOwner_ID.Name = "colOwner_ID"
        Me.colOwner_ID.ReadOnly = True
        Me.colOwner_ID.Visible = False
        '
        'colOrd
        '
        Me.colOrd.DataPropertyName = "ORD"
        Me.colOrd.Frozen = True
        Me.colOrd.HeaderText = "Order"
        Me.colOrd.Name = "colOrd"
        Me.colOrd.ReadOnly = True
        Me.colOrd.Visible = False
        '
        'colBukkenMei_sokin
        '
        Me.colBukkenMei_sokin.DataPropertyName = "BUKKEN_MEI"
        Me.colBukkenMei_sokin.Frozen = True
        Me.colBukkenMei_sokin.HeaderText = "物件名"
        Me.colBukkenMei_sokin.Name = "colBukkenMei_sokin"
        Me.colBukkenMei_sokin.ReadOnly = True
        Me.colBukkenMei_sokin.Visible = False
        '
        'colRoomNo_sokin
        '
        Me.colRoomNo_sokin.DataPropertyName = "ROOM_NO"
        Me.colRoomNo_sokin.Frozen = True
        Me.colRoomNo_sokin.HeaderText = "部屋番号"
        Me.colRoomNo_sokin.Name = "colRoomNo_sokin"
        Me.colRoomNo_sokin.ReadOnly = True
        Me.colRoomNo_sokin.Visible = False
        '
        'colOwnerMei_sokin
        '
        Me.colOwnerMei_sokin.DataPropertyName = "OWNER_MEI"
        Me.colOwnerMei_sokin.Frozen = True
        Me.colOwnerMei_sokin.HeaderText = "家主名"
        Me.colOwnerMei_sokin.Name = "colOwnerMei_sokin"
        Me.colOwnerMei_sokin.ReadOnly = True
        Me.colOwnerMei_sokin.Visible = False
        '
        'colSokin_tsuki
        '
        Me.colSokin_tsuki.DataPropertyName = "SOKIN_YM"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle5.Format = "D"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.colSokin_tsuki.DefaultCellStyle = DataGridViewCellStyle5
        Me.colSokin_tsuki.Frozen = True
        Me.colSokin_tsuki.HeaderText = "送金年月"
        Me.colSokin_tsuki.Name = "colSokin_tsuki"
        Me.colSokin_tsuki.ReadOnly = True
        '
        'colTsujo
        '
        Me.colTsujo.DataPropertyName = "RENT"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colTsujo.DefaultCellStyle = DataGridViewCellStyle6
        Me.colTsujo.HeaderText = "通常"
        Me.colTsujo.MinimumWidth = 6
        Me.colTsujo.Name = "colTsujo"
        Me.colTsujo.ReadOnly = True
        '
        'colSokin
        '
        Me.colSokin.DataPropertyName = "HENKIN"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colSokin.DefaultCellStyle = DataGridViewCellStyle7
        Me.colSokin.HeaderText = "返金"
        Me.colSokin.MinimumWidth = 6
        Me.colSokin.Name = "colSokin"
        Me.colSokin.ReadOnly = True
        '
        'colKojo
        '
        Me.colKojo.DataPropertyName = "KOJO"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colKojo.DefaultCellStyle = DataGridViewCellStyle8
        Me.colKojo.HeaderText = "控除"
        Me.colKojo.MinimumWidth = 6
        Me.colKojo.Name = "colKojo"
        Me.colKojo.ReadOnly = True
        '
        'colTesuryo
        '
        Me.colTesuryo.DataPropertyName = "FEE"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colTesuryo.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTesuryo.HeaderText = "手数料"
        Me.colTesuryo.Name = "colTesuryo"
        Me.colTesuryo.ReadOnly = True
        '
        'colFurikomi_gaku2
        '
        Me.colFurikomi_gaku2.DataPropertyName = "TOTAL"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle11.Format = "#,0"
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Gainsboro
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.WindowText
        Me.colFurikomi_gaku2.DefaultCellStyle = DataGridViewCellStyle11
        Me.colFurikomi_gaku2.DividerWidth = 1
        Me.colFurikomi_gaku2.HeaderText = "振込額"
        Me.colFurikomi_gaku2.Name = "colFurikomi_gaku2"
        Me.colFurikomi_gaku2.ReadOnly = True
        '
        'frmBukkenNenkanSokinList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.lblOWNER_MEI)
        Me.Controls.Add(Me.btnOwnerSearch)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.txtBukkenNo)
        Me.Controls.Add(Me.dgvBukkenSokinList)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblBukkenMei)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSokinDate)
        Me.Controls.Add(Me.btnBukkenSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.dgvNenkanSokinList)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmBukkenNenkanSokinList"
        Me.Text = "物件別年間送金一覧"
        CType(Me.dgvBukkenSokinList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvNenkanSokinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnBukkenSearch As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtSokinDate As NullableDateTimePicker2
    Friend WithEvents Label2 As Label
    Friend WithEvents lblBukkenMei As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents dgvBukkenSokinList As DataGridView
    Friend WithEvents txtBukkenNo As System.Windows.Forms.TextBox
    Friend WithEvents btnOutput As System.Windows.Forms.Button
    Friend WithEvents dgvNenkanSokinList As CustomHeaderDataGridView
    Friend WithEvents colOrd As DataGridViewTextBoxColumn
    Friend WithEvents colBukkenMei As DataGridViewTextBoxColumn
    Friend WithEvents colRoomNo As DataGridViewTextBoxColumn
    Friend WithEvents colSokin_tsuki As DataGridViewTextBoxColumn
    Friend WithEvents colTsujo As DataGridViewTextBoxColumn
    Friend WithEvents colSokin As DataGridViewTextBoxColumn
    Friend WithEvents colKojo As DataGridViewTextBoxColumn
    Friend WithEvents colTesuryo As DataGridViewTextBoxColumn
    Friend WithEvents colFurikomi_gaku2 As DataGridViewTextBoxColumn
    Friend WithEvents colBukken_mei As DataGridViewTextBoxColumn
    Friend WithEvents colRoom_no As DataGridViewTextBoxColumn
    Friend WithEvents colSokin_gaku As DataGridViewTextBoxColumn
    Friend WithEvents colFurikomi_fee As DataGridViewTextBoxColumn
    Friend WithEvents colFurikomi_gaku1 As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_ID As DataGridViewTextBoxColumn
    Friend WithEvents colBukken_ID As DataGridViewTextBoxColumn
    Friend WithEvents colRoom_ID As DataGridViewTextBoxColumn
    Friend WithEvents colOwner_ID As DataGridViewTextBoxColumn
    Friend WithEvents txtOWNER_ID As TextBox
    Friend WithEvents lblOWNER_MEI As Label
    Friend WithEvents btnOwnerSearch As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents colBukkenMei_sokin As DataGridViewTextBoxColumn
    Friend WithEvents colRoomNo_sokin As DataGridViewTextBoxColumn
    Friend WithEvents colOwnerMei_sokin As DataGridViewTextBoxColumn
End Class
