<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKazyoList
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim HeaderCell1 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell2 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell3 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell4 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell5 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell6 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim HeaderCell7 As REMS.HeaderCell = New REMS.HeaderCell()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnDetail = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSURPLUS_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.txtSURPLUS_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.lblKYS_MEI_TO = New System.Windows.Forms.Label()
        Me.btnKysTo = New System.Windows.Forms.Button()
        Me.txtKYS_ID_TO = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblKYS_MEI_FROM = New System.Windows.Forms.Label()
        Me.btnKysFrom = New System.Windows.Forms.Button()
        Me.txtKYS_ID_FROM = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dgvSurplusList = New REMS.CustomHeaderDataGridView()
        Me.colKBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_TARGET_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHENKIN_GAKU_SUMI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_GAKU_SUMI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHENKIN_GAKU_YOTEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_GAKU_YOTEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_ZANDAKA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMISHU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBIKO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_DATE1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_GAKU1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.chkTaisho = New System.Windows.Forms.CheckBox()
        CType(Me.dgvSurplusList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1011, 12)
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
        Me.btnClear.Location = New System.Drawing.Point(885, 12)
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
        Me.btnSearch.Location = New System.Drawing.Point(759, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(1137, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnDetail
        '
        Me.btnDetail.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDetail.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnDetail.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnDetail.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDetail.Location = New System.Drawing.Point(1137, 634)
        Me.btnDetail.Name = "btnDetail"
        Me.btnDetail.Size = New System.Drawing.Size(105, 35)
        Me.btnDetail.TabIndex = 10
        Me.btnDetail.Text = "詳細"
        Me.btnDetail.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDetail.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(289, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 97)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 27)
        Me.Label7.TabIndex = 4
        Me.Label7.Text = "預り日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSURPLUS_DATE_TO
        '
        Me.txtSURPLUS_DATE_TO.CustomFormat = "yyyy/MM/dd"
        Me.txtSURPLUS_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSURPLUS_DATE_TO.Location = New System.Drawing.Point(322, 97)
        Me.txtSURPLUS_DATE_TO.Name = "txtSURPLUS_DATE_TO"
        Me.txtSURPLUS_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSURPLUS_DATE_TO.TabIndex = 5
        Me.txtSURPLUS_DATE_TO.Value = Nothing
        '
        'txtSURPLUS_DATE_FROM
        '
        Me.txtSURPLUS_DATE_FROM.CustomFormat = "yyyy/MM/dd"
        Me.txtSURPLUS_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSURPLUS_DATE_FROM.Location = New System.Drawing.Point(150, 97)
        Me.txtSURPLUS_DATE_FROM.Name = "txtSURPLUS_DATE_FROM"
        Me.txtSURPLUS_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSURPLUS_DATE_FROM.TabIndex = 4
        Me.txtSURPLUS_DATE_FROM.Value = Nothing
        '
        'lblKYS_MEI_TO
        '
        Me.lblKYS_MEI_TO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI_TO.Location = New System.Drawing.Point(850, 64)
        Me.lblKYS_MEI_TO.Name = "lblKYS_MEI_TO"
        Me.lblKYS_MEI_TO.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI_TO.Size = New System.Drawing.Size(380, 27)
        Me.lblKYS_MEI_TO.TabIndex = 3
        Me.lblKYS_MEI_TO.Text = "契約者名"
        Me.lblKYS_MEI_TO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKysTo
        '
        Me.btnKysTo.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKysTo.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKysTo.Location = New System.Drawing.Point(817, 64)
        Me.btnKysTo.Name = "btnKysTo"
        Me.btnKysTo.Size = New System.Drawing.Size(27, 27)
        Me.btnKysTo.TabIndex = 3
        Me.btnKysTo.Text = "🔍"
        Me.btnKysTo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKysTo.UseVisualStyleBackColor = True
        '
        'txtKYS_ID_TO
        '
        Me.txtKYS_ID_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID_TO.Location = New System.Drawing.Point(711, 64)
        Me.txtKYS_ID_TO.MaxLength = 9
        Me.txtKYS_ID_TO.Name = "txtKYS_ID_TO"
        Me.txtKYS_ID_TO.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID_TO.TabIndex = 2
        Me.txtKYS_ID_TO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(678, 64)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 27)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "～"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKYS_MEI_FROM
        '
        Me.lblKYS_MEI_FROM.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI_FROM.Location = New System.Drawing.Point(289, 64)
        Me.lblKYS_MEI_FROM.Name = "lblKYS_MEI_FROM"
        Me.lblKYS_MEI_FROM.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI_FROM.Size = New System.Drawing.Size(380, 27)
        Me.lblKYS_MEI_FROM.TabIndex = 1
        Me.lblKYS_MEI_FROM.Text = "契約者名"
        Me.lblKYS_MEI_FROM.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKysFrom
        '
        Me.btnKysFrom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKysFrom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKysFrom.Location = New System.Drawing.Point(256, 64)
        Me.btnKysFrom.Name = "btnKysFrom"
        Me.btnKysFrom.Size = New System.Drawing.Size(27, 27)
        Me.btnKysFrom.TabIndex = 1
        Me.btnKysFrom.Text = "🔍"
        Me.btnKysFrom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKysFrom.UseVisualStyleBackColor = True
        '
        'txtKYS_ID_FROM
        '
        Me.txtKYS_ID_FROM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID_FROM.Location = New System.Drawing.Point(150, 64)
        Me.txtKYS_ID_FROM.MaxLength = 9
        Me.txtKYS_ID_FROM.Name = "txtKYS_ID_FROM"
        Me.txtKYS_ID_FROM.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID_FROM.TabIndex = 0
        Me.txtKYS_ID_FROM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "契約者ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvSurplusList
        '
        Me.dgvSurplusList.AllowUserToAddRows = False
        Me.dgvSurplusList.AllowUserToDeleteRows = False
        Me.dgvSurplusList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSurplusList.ColumnHeaderBorderStyle = REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvSurplusList.ColumnHeaderRowCount = 2
        Me.dgvSurplusList.ColumnHeaderRowHeight = 20
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSurplusList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSurplusList.ColumnHeadersHeight = 40
        Me.dgvSurplusList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSurplusList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKBN, Me.colSURPLUS_TARGET_ID, Me.colSURPLUS_MEI, Me.colSURPLUS_DATE, Me.colSURPLUS_GAKU, Me.colNYUKIN_GAKU, Me.colHENKIN_GAKU_SUMI, Me.colPAY_GAKU_SUMI, Me.colHENKIN_GAKU_YOTEI, Me.colPAY_GAKU_YOTEI, Me.colSURPLUS_ZANDAKA, Me.colMISHU_GAKU, Me.colBIKO, Me.colSURPLUS_DATE1, Me.colSURPLUS_GAKU1})
        Me.dgvSurplusList.EnableHeadersVisualStyles = False
        HeaderCell1.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell1.Column = 2
        HeaderCell1.ColumnSpan = 1
        HeaderCell1.ForeColor = System.Drawing.Color.Empty
        HeaderCell1.Row = 0
        HeaderCell1.RowSpan = 2
        HeaderCell1.SortVisible = False
        HeaderCell1.Text = "契約者"
        HeaderCell1.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell1.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell2.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell2.Column = 3
        HeaderCell2.ColumnSpan = 2
        HeaderCell2.ForeColor = System.Drawing.Color.Empty
        HeaderCell2.Row = 0
        HeaderCell2.RowSpan = 1
        HeaderCell2.SortVisible = False
        HeaderCell2.Text = "過剰金"
        HeaderCell2.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell2.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell3.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell3.Column = 5
        HeaderCell3.ColumnSpan = 3
        HeaderCell3.ForeColor = System.Drawing.Color.Empty
        HeaderCell3.Row = 0
        HeaderCell3.RowSpan = 1
        HeaderCell3.SortVisible = False
        HeaderCell3.Text = "処理済額"
        HeaderCell3.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell3.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell4.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell4.Column = 8
        HeaderCell4.ColumnSpan = 2
        HeaderCell4.ForeColor = System.Drawing.Color.Empty
        HeaderCell4.Row = 0
        HeaderCell4.RowSpan = 1
        HeaderCell4.SortVisible = False
        HeaderCell4.Text = "予定"
        HeaderCell4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell5.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell5.Column = 10
        HeaderCell5.ColumnSpan = 1
        HeaderCell5.ForeColor = System.Drawing.Color.Empty
        HeaderCell5.Row = 0
        HeaderCell5.RowSpan = 2
        HeaderCell5.SortVisible = False
        HeaderCell5.Text = "過剰金残高"
        HeaderCell5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell6.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell6.Column = 11
        HeaderCell6.ColumnSpan = 1
        HeaderCell6.ForeColor = System.Drawing.Color.Empty
        HeaderCell6.Row = 0
        HeaderCell6.RowSpan = 2
        HeaderCell6.SortVisible = False
        HeaderCell6.Text = "未収額"
        HeaderCell6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        HeaderCell7.BackgroundColor = System.Drawing.Color.Empty
        HeaderCell7.Column = 12
        HeaderCell7.ColumnSpan = 1
        HeaderCell7.ForeColor = System.Drawing.Color.Empty
        HeaderCell7.Row = 0
        HeaderCell7.RowSpan = 2
        HeaderCell7.SortVisible = False
        HeaderCell7.Text = "備考"
        HeaderCell7.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        HeaderCell7.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell1)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell2)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell3)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell4)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell5)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell6)
        Me.dgvSurplusList.HeaderCells.Add(HeaderCell7)
        Me.dgvSurplusList.Location = New System.Drawing.Point(25, 139)
        Me.dgvSurplusList.Name = "dgvSurplusList"
        Me.dgvSurplusList.ReadOnly = True
        Me.dgvSurplusList.RowHeadersVisible = False
        Me.dgvSurplusList.RowTemplate.Height = 25
        Me.dgvSurplusList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSurplusList.Size = New System.Drawing.Size(1217, 489)
        Me.dgvSurplusList.TabIndex = 61
        Me.dgvSurplusList.TabStop = False
        '
        'colKBN
        '
        Me.colKBN.DataPropertyName = "KBN"
        Me.colKBN.Frozen = True
        Me.colKBN.HeaderText = "区分"
        Me.colKBN.Name = "colKBN"
        Me.colKBN.ReadOnly = True
        Me.colKBN.Visible = False
        '
        'colSURPLUS_TARGET_ID
        '
        Me.colSURPLUS_TARGET_ID.DataPropertyName = "SURPLUS_TARGET_ID"
        Me.colSURPLUS_TARGET_ID.Frozen = True
        Me.colSURPLUS_TARGET_ID.HeaderText = "契約者ID"
        Me.colSURPLUS_TARGET_ID.Name = "colSURPLUS_TARGET_ID"
        Me.colSURPLUS_TARGET_ID.ReadOnly = True
        Me.colSURPLUS_TARGET_ID.Visible = False
        '
        'colSURPLUS_MEI
        '
        Me.colSURPLUS_MEI.DataPropertyName = "SURPLUS_MEI"
        Me.colSURPLUS_MEI.Frozen = True
        Me.colSURPLUS_MEI.HeaderText = "契約者"
        Me.colSURPLUS_MEI.Name = "colSURPLUS_MEI"
        Me.colSURPLUS_MEI.ReadOnly = True
        Me.colSURPLUS_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSURPLUS_MEI.Width = 200
        '
        'colSURPLUS_DATE
        '
        Me.colSURPLUS_DATE.DataPropertyName = "SURPLUS_DATE"
        Me.colSURPLUS_DATE.HeaderText = "預り日"
        Me.colSURPLUS_DATE.Name = "colSURPLUS_DATE"
        Me.colSURPLUS_DATE.ReadOnly = True
        Me.colSURPLUS_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSURPLUS_DATE.Width = 90
        '
        'colSURPLUS_GAKU
        '
        Me.colSURPLUS_GAKU.DataPropertyName = "SURPLUS_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colSURPLUS_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSURPLUS_GAKU.HeaderText = "預り額"
        Me.colSURPLUS_GAKU.Name = "colSURPLUS_GAKU"
        Me.colSURPLUS_GAKU.ReadOnly = True
        Me.colSURPLUS_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSURPLUS_GAKU.Width = 90
        '
        'colNYUKIN_GAKU
        '
        Me.colNYUKIN_GAKU.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle3
        Me.colNYUKIN_GAKU.HeaderText = "引当額"
        Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
        Me.colNYUKIN_GAKU.ReadOnly = True
        Me.colNYUKIN_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNYUKIN_GAKU.Width = 90
        '
        'colHENKIN_GAKU_SUMI
        '
        Me.colHENKIN_GAKU_SUMI.DataPropertyName = "HENKIN_GAKU_SUMI"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colHENKIN_GAKU_SUMI.DefaultCellStyle = DataGridViewCellStyle4
        Me.colHENKIN_GAKU_SUMI.HeaderText = "返金額"
        Me.colHENKIN_GAKU_SUMI.Name = "colHENKIN_GAKU_SUMI"
        Me.colHENKIN_GAKU_SUMI.ReadOnly = True
        Me.colHENKIN_GAKU_SUMI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHENKIN_GAKU_SUMI.Width = 90
        '
        'colPAY_GAKU_SUMI
        '
        Me.colPAY_GAKU_SUMI.DataPropertyName = "PAY_GAKU_SUMI"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colPAY_GAKU_SUMI.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPAY_GAKU_SUMI.HeaderText = "支払額"
        Me.colPAY_GAKU_SUMI.Name = "colPAY_GAKU_SUMI"
        Me.colPAY_GAKU_SUMI.ReadOnly = True
        Me.colPAY_GAKU_SUMI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPAY_GAKU_SUMI.Width = 90
        '
        'colHENKIN_GAKU_YOTEI
        '
        Me.colHENKIN_GAKU_YOTEI.DataPropertyName = "HENKIN_GAKU_YOTEI"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colHENKIN_GAKU_YOTEI.DefaultCellStyle = DataGridViewCellStyle6
        Me.colHENKIN_GAKU_YOTEI.HeaderText = "返金額"
        Me.colHENKIN_GAKU_YOTEI.Name = "colHENKIN_GAKU_YOTEI"
        Me.colHENKIN_GAKU_YOTEI.ReadOnly = True
        Me.colHENKIN_GAKU_YOTEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHENKIN_GAKU_YOTEI.Width = 90
        '
        'colPAY_GAKU_YOTEI
        '
        Me.colPAY_GAKU_YOTEI.DataPropertyName = "PAY_GAKU_YOTEI"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colPAY_GAKU_YOTEI.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPAY_GAKU_YOTEI.HeaderText = "支払額"
        Me.colPAY_GAKU_YOTEI.Name = "colPAY_GAKU_YOTEI"
        Me.colPAY_GAKU_YOTEI.ReadOnly = True
        Me.colPAY_GAKU_YOTEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPAY_GAKU_YOTEI.Width = 90
        '
        'colSURPLUS_ZANDAKA
        '
        Me.colSURPLUS_ZANDAKA.DataPropertyName = "SURPLUS_ZANDAKA"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colSURPLUS_ZANDAKA.DefaultCellStyle = DataGridViewCellStyle8
        Me.colSURPLUS_ZANDAKA.HeaderText = "過剰金残高"
        Me.colSURPLUS_ZANDAKA.Name = "colSURPLUS_ZANDAKA"
        Me.colSURPLUS_ZANDAKA.ReadOnly = True
        Me.colSURPLUS_ZANDAKA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMISHU_GAKU
        '
        Me.colMISHU_GAKU.DataPropertyName = "MISHU_GAKU"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colMISHU_GAKU.DefaultCellStyle = DataGridViewCellStyle9
        Me.colMISHU_GAKU.HeaderText = "未収額"
        Me.colMISHU_GAKU.Name = "colMISHU_GAKU"
        Me.colMISHU_GAKU.ReadOnly = True
        Me.colMISHU_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMISHU_GAKU.Width = 90
        '
        'colBIKO
        '
        Me.colBIKO.DataPropertyName = "BIKO"
        Me.colBIKO.HeaderText = "備考"
        Me.colBIKO.Name = "colBIKO"
        Me.colBIKO.ReadOnly = True
        Me.colBIKO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBIKO.Width = 175
        '
        'colSURPLUS_DATE1
        '
        Me.colSURPLUS_DATE1.DataPropertyName = "SURPLUS_DATE1"
        Me.colSURPLUS_DATE1.HeaderText = "日"
        Me.colSURPLUS_DATE1.Name = "colSURPLUS_DATE1"
        Me.colSURPLUS_DATE1.ReadOnly = True
        Me.colSURPLUS_DATE1.Visible = False
        '
        'colSURPLUS_GAKU1
        '
        Me.colSURPLUS_GAKU1.DataPropertyName = "SURPLUS_GAKU1"
        Me.colSURPLUS_GAKU1.HeaderText = "額"
        Me.colSURPLUS_GAKU1.Name = "colSURPLUS_GAKU1"
        Me.colSURPLUS_GAKU1.ReadOnly = True
        Me.colSURPLUS_GAKU1.Visible = False
        '
        'chkTaisho
        '
        Me.chkTaisho.AutoSize = True
        Me.chkTaisho.Font = New System.Drawing.Font("メイリオ", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.chkTaisho.Location = New System.Drawing.Point(711, 103)
        Me.chkTaisho.Name = "chkTaisho"
        Me.chkTaisho.Size = New System.Drawing.Size(159, 21)
        Me.chkTaisho.TabIndex = 116
        Me.chkTaisho.Text = "返金・支払履歴も表示する"
        Me.chkTaisho.UseVisualStyleBackColor = True
        '
        'frmKazyoList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.chkTaisho)
        Me.Controls.Add(Me.dgvSurplusList)
        Me.Controls.Add(Me.lblKYS_MEI_TO)
        Me.Controls.Add(Me.btnKysTo)
        Me.Controls.Add(Me.txtKYS_ID_TO)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblKYS_MEI_FROM)
        Me.Controls.Add(Me.btnKysFrom)
        Me.Controls.Add(Me.txtKYS_ID_FROM)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSURPLUS_DATE_TO)
        Me.Controls.Add(Me.txtSURPLUS_DATE_FROM)
        Me.Controls.Add(Me.btnDetail)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKazyoList"
        Me.Text = "過剰金一覧"
        CType(Me.dgvSurplusList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnDetail As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSURPLUS_DATE_TO As NullableDateTimePicker2
    Friend WithEvents txtSURPLUS_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents lblKYS_MEI_TO As Label
    Friend WithEvents btnKysTo As Button
    Friend WithEvents txtKYS_ID_TO As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lblKYS_MEI_FROM As Label
    Friend WithEvents btnKysFrom As Button
    Friend WithEvents txtKYS_ID_FROM As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents dgvSurplusList As CustomHeaderDataGridView
    Friend WithEvents colKBN As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_TARGET_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colHENKIN_GAKU_SUMI As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_GAKU_SUMI As DataGridViewTextBoxColumn
    Friend WithEvents colHENKIN_GAKU_YOTEI As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_GAKU_YOTEI As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_ZANDAKA As DataGridViewTextBoxColumn
    Friend WithEvents colMISHU_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colBIKO As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_DATE1 As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_GAKU1 As DataGridViewTextBoxColumn
    Friend WithEvents chkTaisho As CheckBox
End Class
