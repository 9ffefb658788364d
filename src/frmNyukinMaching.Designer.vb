<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNyukinMaching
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim HeaderCell1 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell2 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell3 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell4 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell5 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell6 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell7 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell8 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.dgvSeikyuList = New System.Windows.Forms.DataGridView()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvMatchingList = New REMS.CustomHeaderDataGridView()
        Me.lblInfo_02 = New System.Windows.Forms.Label()
        Me.lblInfo_03 = New System.Windows.Forms.Label()
        Me.btnNyukin = New System.Windows.Forms.Button()
        Me.SplitContainer1 = New System.Windows.Forms.SplitContainer()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.SplitContainer2 = New System.Windows.Forms.SplitContainer()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.txtBUKKEN_MEI = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.colIMP_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSUMMARY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHIKIOTOSHI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHIKIOTOSHI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAISHO = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSHOGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSENTAKU = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colKBN_MEI = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colSEIKYU_GAKU_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIMP_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colIMP_SEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKY_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUMONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvMatchingList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer1.Panel1.SuspendLayout()
        Me.SplitContainer1.Panel2.SuspendLayout()
        Me.SplitContainer1.SuspendLayout()
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainer2.Panel1.SuspendLayout()
        Me.SplitContainer2.Panel2.SuspendLayout()
        Me.SplitContainer2.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1096, 15)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 0
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1222, 15)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 1
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'dgvSeikyuList
        '
        Me.dgvSeikyuList.AllowUserToAddRows = False
        Me.dgvSeikyuList.AllowUserToDeleteRows = False
        Me.dgvSeikyuList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvSeikyuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSEIKYU_MONTH, Me.colNYUKIN_ITEM_MEI, Me.colSEIKYU, Me.colNYUKIN_ITEM})
        Me.dgvSeikyuList.EnableHeadersVisualStyles = False
        Me.dgvSeikyuList.Location = New System.Drawing.Point(3, 3)
        Me.dgvSeikyuList.Name = "dgvSeikyuList"
        Me.dgvSeikyuList.ReadOnly = True
        Me.dgvSeikyuList.RowHeadersVisible = False
        Me.dgvSeikyuList.RowHeadersWidth = 51
        Me.dgvSeikyuList.RowTemplate.Height = 25
        Me.dgvSeikyuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuList.Size = New System.Drawing.Size(395, 165)
        Me.dgvSeikyuList.TabIndex = 142
        Me.dgvSeikyuList.TabStop = False
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.MinimumWidth = 8
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        Me.colSEIKYU_MONTH.Width = 120
        '
        'colNYUKIN_ITEM_MEI
        '
        Me.colNYUKIN_ITEM_MEI.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.HeaderText = "請求項目"
        Me.colNYUKIN_ITEM_MEI.MinimumWidth = 6
        Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI.Width = 125
        '
        'colSEIKYU
        '
        Me.colSEIKYU.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colSEIKYU.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSEIKYU.HeaderText = "請求額(込)"
        Me.colSEIKYU.MinimumWidth = 6
        Me.colSEIKYU.Name = "colSEIKYU"
        Me.colSEIKYU.ReadOnly = True
        Me.colSEIKYU.Width = 130
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.MinimumWidth = 6
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.ReadOnly = True
        Me.colNYUKIN_ITEM.Visible = False
        Me.colNYUKIN_ITEM.Width = 125
        '
        'dgvMatchingList
        '
        Me.dgvMatchingList.AllowUserToAddRows = False
        Me.dgvMatchingList.AllowUserToDeleteRows = False
        Me.dgvMatchingList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMatchingList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMatchingList.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvMatchingList.ColumnHeaderRowCount = 2
        Me.dgvMatchingList.ColumnHeaderRowHeight = 30
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMatchingList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvMatchingList.ColumnHeadersHeight = 60
        Me.dgvMatchingList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMatchingList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colIMP_DATE, Me.colBANK_MEI, Me.colKOUZA_NO, Me.colSUMMARY, Me.colHIKIOTOSHI_DATE, Me.colHIKIOTOSHI_GAKU, Me.colTAISHO, Me.colSHOGO, Me.colSEIKYU_MEI, Me.colSENTAKU, Me.colKBN_MEI, Me.colSEIKYU_GAKU_TOTAL, Me.colIMP_ID, Me.colIMP_SEQ_NO, Me.colSEIKYU_ID, Me.colSEQ_NO, Me.colSEIKYUSAKI_ID, Me.colKEIYAKU_ID, Me.colKY_SEQ, Me.colSEIKYUMONTH})
        HeaderCell1.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        HeaderCell1.Column = 0
        HeaderCell1.ColumnSpan = 6
        HeaderCell1.ForeColor = System.Drawing.Color.Empty
        HeaderCell1.Row = 0
        HeaderCell1.RowSpan = 1
        HeaderCell1.SortVisible = False
        HeaderCell1.Text = "入金取込データ"
        HeaderCell1.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell1.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell2.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        HeaderCell2.Column = 6
        HeaderCell2.ColumnSpan = 1
        HeaderCell2.ForeColor = System.Drawing.Color.Empty
        HeaderCell2.Row = 0
        HeaderCell2.RowSpan = 2
        HeaderCell2.SortVisible = False
        HeaderCell2.Text = "入金対象"
        HeaderCell2.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell2.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell3.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(192, Byte), Integer))
        HeaderCell3.Column = 7
        HeaderCell3.ColumnSpan = 1
        HeaderCell3.ForeColor = System.Drawing.Color.Empty
        HeaderCell3.Row = 0
        HeaderCell3.RowSpan = 2
        HeaderCell3.SortVisible = False
        HeaderCell3.Text = "照合結果"
        HeaderCell3.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell3.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell4.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(253, Byte), Integer))
        HeaderCell4.Column = 8
        HeaderCell4.ColumnSpan = 4
        HeaderCell4.ForeColor = System.Drawing.Color.Empty
        HeaderCell4.Row = 0
        HeaderCell4.RowSpan = 1
        HeaderCell4.SortVisible = False
        HeaderCell4.Text = "請求情報"
        HeaderCell4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell5.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(253, Byte), Integer))
        HeaderCell5.Column = 8
        HeaderCell5.ColumnSpan = 1
        HeaderCell5.ForeColor = System.Drawing.Color.Empty
        HeaderCell5.Row = 1
        HeaderCell5.RowSpan = 1
        HeaderCell5.SortVisible = False
        HeaderCell5.Text = "請求先"
        HeaderCell5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell6.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(253, Byte), Integer))
        HeaderCell6.Column = 9
        HeaderCell6.ColumnSpan = 1
        HeaderCell6.ForeColor = System.Drawing.Color.Empty
        HeaderCell6.Row = 1
        HeaderCell6.RowSpan = 1
        HeaderCell6.SortVisible = False
        HeaderCell6.Text = "選択"
        HeaderCell6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell7.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(253, Byte), Integer))
        HeaderCell7.Column = 10
        HeaderCell7.ColumnSpan = 1
        HeaderCell7.ForeColor = System.Drawing.Color.Empty
        HeaderCell7.Row = 1
        HeaderCell7.RowSpan = 1
        HeaderCell7.SortVisible = False
        HeaderCell7.Text = "入金区分"
        HeaderCell7.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell7.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell8.BackgroundColor = System.Drawing.Color.FromArgb(CType(CType(221, Byte), Integer), CType(CType(237, Byte), Integer), CType(CType(253, Byte), Integer))
        HeaderCell8.Column = 11
        HeaderCell8.ColumnSpan = 1
        HeaderCell8.ForeColor = System.Drawing.Color.Empty
        HeaderCell8.Row = 1
        HeaderCell8.RowSpan = 1
        HeaderCell8.SortVisible = False
        HeaderCell8.Text = "請求額"
        HeaderCell8.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell8.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell1)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell2)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell3)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell4)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell5)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell6)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell7)
        Me.dgvMatchingList.HeaderCells.Add(HeaderCell8)
        Me.dgvMatchingList.Location = New System.Drawing.Point(3, 3)
        Me.dgvMatchingList.MultiSelect = False
        Me.dgvMatchingList.Name = "dgvMatchingList"
        Me.dgvMatchingList.RowHeadersVisible = False
        Me.dgvMatchingList.RowHeadersWidth = 51
        Me.dgvMatchingList.RowTemplate.Height = 29
        Me.dgvMatchingList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMatchingList.Size = New System.Drawing.Size(1332, 390)
        Me.dgvMatchingList.TabIndex = 153
        Me.dgvMatchingList.TabStop = False
        '
        'lblInfo_02
        '
        Me.lblInfo_02.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_02.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblInfo_02.Location = New System.Drawing.Point(12, 15)
        Me.lblInfo_02.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfo_02.Name = "lblInfo_02"
        Me.lblInfo_02.Padding = New System.Windows.Forms.Padding(1)
        Me.lblInfo_02.Size = New System.Drawing.Size(190, 30)
        Me.lblInfo_02.TabIndex = 158
        Me.lblInfo_02.Text = "未処理件数:9,999"
        Me.lblInfo_02.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblInfo_03
        '
        Me.lblInfo_03.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblInfo_03.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblInfo_03.Location = New System.Drawing.Point(202, 15)
        Me.lblInfo_03.Margin = New System.Windows.Forms.Padding(0)
        Me.lblInfo_03.Name = "lblInfo_03"
        Me.lblInfo_03.Padding = New System.Windows.Forms.Padding(1)
        Me.lblInfo_03.Size = New System.Drawing.Size(190, 30)
        Me.lblInfo_03.TabIndex = 159
        Me.lblInfo_03.Text = "未処理金額:999,999,999"
        Me.lblInfo_03.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnNyukin
        '
        Me.btnNyukin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnNyukin.BackColor = System.Drawing.Color.Crimson
        Me.btnNyukin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnNyukin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnNyukin.Location = New System.Drawing.Point(1222, 664)
        Me.btnNyukin.Name = "btnNyukin"
        Me.btnNyukin.Size = New System.Drawing.Size(105, 35)
        Me.btnNyukin.TabIndex = 2
        Me.btnNyukin.Text = "入金処理"
        Me.btnNyukin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnNyukin.UseVisualStyleBackColor = False
        '
        'SplitContainer1
        '
        Me.SplitContainer1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer1.Location = New System.Drawing.Point(12, 85)
        Me.SplitContainer1.Name = "SplitContainer1"
        Me.SplitContainer1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'SplitContainer1.Panel1
        '
        Me.SplitContainer1.Panel1.Controls.Add(Me.dgvMatchingList)
        '
        'SplitContainer1.Panel2
        '
        Me.SplitContainer1.Panel2.Controls.Add(Me.Label33)
        Me.SplitContainer1.Panel2.Controls.Add(Me.SplitContainer2)
        Me.SplitContainer1.Size = New System.Drawing.Size(1338, 620)
        Me.SplitContainer1.SplitterDistance = 409
        Me.SplitContainer1.TabIndex = 160
        '
        'Label33
        '
        Me.Label33.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label33.BackColor = System.Drawing.Color.SeaGreen
        Me.Label33.ForeColor = System.Drawing.Color.White
        Me.Label33.Location = New System.Drawing.Point(6, 7)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(858, 22)
        Me.Label33.TabIndex = 136
        Me.Label33.Text = "選択した明細行の請求内訳"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SplitContainer2
        '
        Me.SplitContainer2.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.SplitContainer2.Location = New System.Drawing.Point(4, 31)
        Me.SplitContainer2.Name = "SplitContainer2"
        '
        'SplitContainer2.Panel1
        '
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtROOM_NO)
        Me.SplitContainer2.Panel1.Controls.Add(Me.txtBUKKEN_MEI)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label11)
        Me.SplitContainer2.Panel1.Controls.Add(Me.Label10)
        '
        'SplitContainer2.Panel2
        '
        Me.SplitContainer2.Panel2.Controls.Add(Me.dgvSeikyuList)
        Me.SplitContainer2.Size = New System.Drawing.Size(867, 171)
        Me.SplitContainer2.SplitterDistance = 458
        Me.SplitContainer2.TabIndex = 0
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtROOM_NO.Enabled = False
        Me.txtROOM_NO.Location = New System.Drawing.Point(82, 45)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.ReadOnly = True
        Me.txtROOM_NO.Size = New System.Drawing.Size(173, 27)
        Me.txtROOM_NO.TabIndex = 18
        Me.txtROOM_NO.TabStop = False
        '
        'txtBUKKEN_MEI
        '
        Me.txtBUKKEN_MEI.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtBUKKEN_MEI.Enabled = False
        Me.txtBUKKEN_MEI.Location = New System.Drawing.Point(82, 14)
        Me.txtBUKKEN_MEI.MaxLength = 100
        Me.txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        Me.txtBUKKEN_MEI.ReadOnly = True
        Me.txtBUKKEN_MEI.Size = New System.Drawing.Size(362, 27)
        Me.txtBUKKEN_MEI.TabIndex = 17
        Me.txtBUKKEN_MEI.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(12, 44)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 27)
        Me.Label11.TabIndex = 16
        Me.Label11.Text = "部屋番号"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(12, 17)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 27)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "物件名"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'colIMP_DATE
        '
        Me.colIMP_DATE.HeaderText = "取込日"
        Me.colIMP_DATE.MinimumWidth = 6
        Me.colIMP_DATE.Name = "colIMP_DATE"
        Me.colIMP_DATE.ReadOnly = True
        Me.colIMP_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関"
        Me.colBANK_MEI.MinimumWidth = 6
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBANK_MEI.Width = 160
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.MinimumWidth = 6
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.ReadOnly = True
        Me.colKOUZA_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_NO.Visible = False
        Me.colKOUZA_NO.Width = 125
        '
        'colSUMMARY
        '
        Me.colSUMMARY.DataPropertyName = "SUMMARY"
        Me.colSUMMARY.HeaderText = "振込名"
        Me.colSUMMARY.MinimumWidth = 6
        Me.colSUMMARY.Name = "colSUMMARY"
        Me.colSUMMARY.ReadOnly = True
        Me.colSUMMARY.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSUMMARY.Width = 208
        '
        'colHIKIOTOSHI_DATE
        '
        Me.colHIKIOTOSHI_DATE.DataPropertyName = "HIKIOTOSHI_DATE"
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colHIKIOTOSHI_DATE.DefaultCellStyle = DataGridViewCellStyle1
        Me.colHIKIOTOSHI_DATE.HeaderText = "入金日"
        Me.colHIKIOTOSHI_DATE.MinimumWidth = 6
        Me.colHIKIOTOSHI_DATE.Name = "colHIKIOTOSHI_DATE"
        Me.colHIKIOTOSHI_DATE.ReadOnly = True
        Me.colHIKIOTOSHI_DATE.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHIKIOTOSHI_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHIKIOTOSHI_DATE.Width = 80
        '
        'colHIKIOTOSHI_GAKU
        '
        Me.colHIKIOTOSHI_GAKU.DataPropertyName = "HIKIOTOSHI_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "N0"
        DataGridViewCellStyle2.NullValue = "0"
        Me.colHIKIOTOSHI_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colHIKIOTOSHI_GAKU.HeaderText = "入金額"
        Me.colHIKIOTOSHI_GAKU.MinimumWidth = 6
        Me.colHIKIOTOSHI_GAKU.Name = "colHIKIOTOSHI_GAKU"
        Me.colHIKIOTOSHI_GAKU.ReadOnly = True
        Me.colHIKIOTOSHI_GAKU.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colHIKIOTOSHI_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHIKIOTOSHI_GAKU.Width = 125
        '
        'colTAISHO
        '
        Me.colTAISHO.DataPropertyName = "TAISHO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colTAISHO.DefaultCellStyle = DataGridViewCellStyle4
        Me.colTAISHO.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.colTAISHO.HeaderText = "入金対象"
        Me.colTAISHO.MinimumWidth = 6
        Me.colTAISHO.Name = "colTAISHO"
        Me.colTAISHO.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colTAISHO.Width = 125
        '
        'colSHOGO
        '
        Me.colSHOGO.DataPropertyName = "SHOGO"
        Me.colSHOGO.HeaderText = "照合結果"
        Me.colSHOGO.MinimumWidth = 6
        Me.colSHOGO.Name = "colSHOGO"
        Me.colSHOGO.ReadOnly = True
        Me.colSHOGO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSHOGO.Width = 125
        '
        'colSEIKYU_MEI
        '
        Me.colSEIKYU_MEI.DataPropertyName = "SEIKYU_MEI"
        Me.colSEIKYU_MEI.HeaderText = "請求先"
        Me.colSEIKYU_MEI.MinimumWidth = 6
        Me.colSEIKYU_MEI.Name = "colSEIKYU_MEI"
        Me.colSEIKYU_MEI.ReadOnly = True
        Me.colSEIKYU_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_MEI.Width = 125
        '
        'colSENTAKU
        '
        Me.colSENTAKU.DataPropertyName = "SENTAKU"
        Me.colSENTAKU.HeaderText = ""
        Me.colSENTAKU.MinimumWidth = 6
        Me.colSENTAKU.Name = "colSENTAKU"
        Me.colSENTAKU.ReadOnly = True
        Me.colSENTAKU.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colSENTAKU.Text = ""
        Me.colSENTAKU.Width = 60
        '
        'colKBN_MEI
        '
        Me.colKBN_MEI.DataPropertyName = "KBN_MEI"
        Me.colKBN_MEI.HeaderText = "入金区分"
        Me.colKBN_MEI.MinimumWidth = 6
        Me.colKBN_MEI.Name = "colKBN_MEI"
        Me.colKBN_MEI.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colKBN_MEI.Width = 80
        '
        'colSEIKYU_GAKU_TOTAL
        '
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        DataGridViewCellStyle5.NullValue = "0"
        Me.colSEIKYU_GAKU_TOTAL.DefaultCellStyle = DataGridViewCellStyle5
        Me.colSEIKYU_GAKU_TOTAL.HeaderText = "請求額"
        Me.colSEIKYU_GAKU_TOTAL.MinimumWidth = 6
        Me.colSEIKYU_GAKU_TOTAL.Name = "colSEIKYU_GAKU_TOTAL"
        Me.colSEIKYU_GAKU_TOTAL.ReadOnly = True
        Me.colSEIKYU_GAKU_TOTAL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_GAKU_TOTAL.Width = 125
        '
        'colIMP_ID
        '
        Me.colIMP_ID.DataPropertyName = "IMP_ID"
        Me.colIMP_ID.HeaderText = "入金取込ID"
        Me.colIMP_ID.MinimumWidth = 6
        Me.colIMP_ID.Name = "colIMP_ID"
        Me.colIMP_ID.Visible = False
        Me.colIMP_ID.Width = 125
        '
        'colIMP_SEQ_NO
        '
        Me.colIMP_SEQ_NO.HeaderText = "入金取込明細"
        Me.colIMP_SEQ_NO.MinimumWidth = 8
        Me.colIMP_SEQ_NO.Name = "colIMP_SEQ_NO"
        Me.colIMP_SEQ_NO.Visible = False
        Me.colIMP_SEQ_NO.Width = 150
        '
        'colSEIKYU_ID
        '
        Me.colSEIKYU_ID.DataPropertyName = "SEIKYU_ID"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.colSEIKYU_ID.DefaultCellStyle = DataGridViewCellStyle7
        Me.colSEIKYU_ID.HeaderText = "請求ID"
        Me.colSEIKYU_ID.MinimumWidth = 6
        Me.colSEIKYU_ID.Name = "colSEIKYU_ID"
        Me.colSEIKYU_ID.ReadOnly = True
        Me.colSEIKYU_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_ID.Visible = False
        Me.colSEIKYU_ID.Width = 125
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "連番"
        Me.colSEQ_NO.MinimumWidth = 6
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.Visible = False
        Me.colSEQ_NO.Width = 125
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.MinimumWidth = 6
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.Visible = False
        Me.colSEIKYUSAKI_ID.Width = 125
        '
        'colKEIYAKU_ID
        '
        Me.colKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID.HeaderText = "契約ID"
        Me.colKEIYAKU_ID.MinimumWidth = 6
        Me.colKEIYAKU_ID.Name = "colKEIYAKU_ID"
        Me.colKEIYAKU_ID.Visible = False
        Me.colKEIYAKU_ID.Width = 125
        '
        'colKY_SEQ
        '
        Me.colKY_SEQ.DataPropertyName = "KY_SEQ"
        Me.colKY_SEQ.HeaderText = "契約連番"
        Me.colKY_SEQ.MinimumWidth = 6
        Me.colKY_SEQ.Name = "colKY_SEQ"
        Me.colKY_SEQ.Visible = False
        Me.colKY_SEQ.Width = 125
        '
        'colSEIKYUMONTH
        '
        Me.colSEIKYUMONTH.HeaderText = "家賃月"
        Me.colSEIKYUMONTH.MinimumWidth = 6
        Me.colSEIKYUMONTH.Name = "colSEIKYUMONTH"
        Me.colSEIKYUMONTH.Visible = False
        Me.colSEIKYUMONTH.Width = 125
        '
        'frmNyukinMaching
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1362, 711)
        Me.Controls.Add(Me.btnNyukin)
        Me.Controls.Add(Me.lblInfo_03)
        Me.Controls.Add(Me.lblInfo_02)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.SplitContainer1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmNyukinMaching"
        Me.Text = "入金マッチング"
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMatchingList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.Panel1.ResumeLayout(False)
        Me.SplitContainer1.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.ResumeLayout(False)
        Me.SplitContainer2.Panel1.PerformLayout()
        Me.SplitContainer2.Panel2.ResumeLayout(False)
        CType(Me.SplitContainer2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainer2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbSHOGO_KEKKA As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnSentaku As Button
    Friend WithEvents btnKaijo As Button
    Friend WithEvents lblBukken_mei As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents dgvSeikyuList As DataGridView
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents btnSeikyu As Button
    Friend WithEvents btnNyukin As Button
    Friend WithEvents dgvMatchingList As CustomHeaderDataGridView
    Friend WithEvents txtRCV_NO As TextBox
    Friend WithEvents lblRCV_NO As Label
    Friend WithEvents btnRcvSearch As Button
    Friend WithEvents colKOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents lblInfo As Label
    Friend WithEvents lblInfo_01 As Label
    Friend WithEvents lblInfo_02 As Label
    Friend WithEvents lblInfo_03 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents colSAGAKU As DataGridViewComboBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents colIMP_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSUMMARY As DataGridViewTextBoxColumn
    Friend WithEvents colHIKIOTOSHI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colHIKIOTOSHI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colTAISHO As DataGridViewComboBoxColumn
    Friend WithEvents colSHOGO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSENTAKU As DataGridViewButtonColumn
    Friend WithEvents colKBN_MEI As DataGridViewComboBoxColumn
    Friend WithEvents colSEIKYU_GAKU_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colIMP_ID As DataGridViewTextBoxColumn
    Friend WithEvents colIMP_SEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKY_SEQ As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUMONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents SplitContainer1 As SplitContainer
    Friend WithEvents SplitContainer2 As SplitContainer
    Friend WithEvents Label33 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents txtBUKKEN_MEI As TextBox
End Class
