<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSokinMeisai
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim beitem1 As HeaderCell = New HeaderCell()
        Dim beitem2 As HeaderCell = New HeaderCell()
        Dim beitem3 As HeaderCell = New HeaderCell()
        Dim beitem4 As HeaderCell = New HeaderCell()
        Dim beitem5 As HeaderCell = New HeaderCell()
        Dim beitem6 As HeaderCell = New HeaderCell()
        Dim beitem7 As HeaderCell = New HeaderCell()
        Dim beitem8 As HeaderCell = New HeaderCell()
        Dim beitem9 As HeaderCell = New HeaderCell()
        Dim beitem10 As HeaderCell = New HeaderCell()
        Dim beitem11 As HeaderCell = New HeaderCell()
        Dim beitem12 As HeaderCell = New HeaderCell()
        Dim beitem13 As HeaderCell = New HeaderCell()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim beitem14 As HeaderCell = New HeaderCell()
        Dim beitem15 As HeaderCell = New HeaderCell()
        Dim beitem16 As HeaderCell = New HeaderCell()
        Dim beitem17 As HeaderCell = New HeaderCell()
        Dim beitem18 As HeaderCell = New HeaderCell()
        Dim beitem19 As HeaderCell = New HeaderCell()
        Dim beitem20 As HeaderCell = New HeaderCell()
        Dim beitem21 As HeaderCell = New HeaderCell()
        Dim beitem22 As HeaderCell = New HeaderCell()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtSokinYoteiDateTo = New Global.REMS.NullableDateTimePicker2()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblBukkenMei = New System.Windows.Forms.Label()
        Me.txtSokinYoteiDateFrom = New Global.REMS.NullableDateTimePicker2()
        Me.btnBukkenSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblOwnerMei = New System.Windows.Forms.Label()
        Me.btnOwnerSearch = New System.Windows.Forms.Button()
        Me.dgvSokinYoteiList = New Global.REMS.CustomHeaderDataGridView()
        Me.colSOKIN_YOTEI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKENMEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTsujo1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkinShiharai = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKojoKingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFurikomiTesuryo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSum1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOwner_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKINSAKI_KOUZA_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.dgvBukkenInfo = New Global.REMS.CustomHeaderDataGridView()
        Me.colSeikyu_month = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyu_date = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTsujo2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHenkin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSum2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_STATUS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtBukkenNo = New System.Windows.Forms.TextBox()
        Me.txtOwnerId = New System.Windows.Forms.TextBox()
        CType(Me.dgvSokinYoteiList, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvBukkenInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(1011, 12)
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
        Me.btnSearch.Location = New System.Drawing.Point(885, 12)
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
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtSokinYoteiDateTo
        '
        Me.txtSokinYoteiDateTo.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinYoteiDateTo.Location = New System.Drawing.Point(281, 64)
        Me.txtSokinYoteiDateTo.Name = "txtSokinYoteiDateTo"
        Me.txtSokinYoteiDateTo.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinYoteiDateTo.TabIndex = 1
        Me.txtSokinYoteiDateTo.Value = Nothing
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(248, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 27)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "~"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 27)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "送金予定日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukkenMei
        '
        Me.lblBukkenMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukkenMei.Location = New System.Drawing.Point(248, 130)
        Me.lblBukkenMei.Name = "lblBukkenMei"
        Me.lblBukkenMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukkenMei.Size = New System.Drawing.Size(400, 27)
        Me.lblBukkenMei.TabIndex = 5
        Me.lblBukkenMei.Text = "物件名"
        Me.lblBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSokinYoteiDateFrom
        '
        Me.txtSokinYoteiDateFrom.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSokinYoteiDateFrom.Location = New System.Drawing.Point(109, 64)
        Me.txtSokinYoteiDateFrom.Name = "txtSokinYoteiDateFrom"
        Me.txtSokinYoteiDateFrom.Size = New System.Drawing.Size(133, 27)
        Me.txtSokinYoteiDateFrom.TabIndex = 0
        Me.txtSokinYoteiDateFrom.Value = Nothing
        '
        'btnBukkenSearch
        '
        Me.btnBukkenSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenSearch.Location = New System.Drawing.Point(215, 130)
        Me.btnBukkenSearch.Name = "btnBukkenSearch"
        Me.btnBukkenSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnBukkenSearch.TabIndex = 5
        Me.btnBukkenSearch.Text = "🔍"
        Me.btnBukkenSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenSearch.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(25, 130)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "物件番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 27)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "家主"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOwnerMei
        '
        Me.lblOwnerMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOwnerMei.Location = New System.Drawing.Point(248, 97)
        Me.lblOwnerMei.Name = "lblOwnerMei"
        Me.lblOwnerMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOwnerMei.Size = New System.Drawing.Size(400, 27)
        Me.lblOwnerMei.TabIndex = 3
        Me.lblOwnerMei.Text = "家主名"
        Me.lblOwnerMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(215, 97)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 3
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerSearch.UseVisualStyleBackColor = True
        '
        'dgvSokinYoteiList
        '
        Me.dgvSokinYoteiList.AllowUserToAddRows = False
        Me.dgvSokinYoteiList.AllowUserToDeleteRows = False
        Me.dgvSokinYoteiList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSokinYoteiList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSokinYoteiList.ColumnHeaderBorderStyle = Global.REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvSokinYoteiList.ColumnHeaderRowCount = 2
        Me.dgvSokinYoteiList.ColumnHeaderRowHeight = 20
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinYoteiList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSokinYoteiList.ColumnHeadersHeight = 40
        Me.dgvSokinYoteiList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvSokinYoteiList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSOKIN_YOTEI_DATE, Me.colOWNER_MEI, Me.colBUKKENMEI, Me.colBANK_MEI_KANA, Me.colBRANCH_MEI_KANA, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colKOUZA_MEIGI_KANA, Me.colTsujo1, Me.colHenkinShiharai, Me.colKojoKingaku, Me.colFurikomiTesuryo, Me.colSum1, Me.colOwner_ID, Me.colSOKINSAKI_KOUZA_SEQ, Me.colBUKKEN_NO})
        beitem1.BackgroundColor = System.Drawing.Color.Empty
        beitem1.Column = 0
        beitem1.ColumnSpan = 1
        beitem1.ForeColor = System.Drawing.Color.Empty
        beitem1.Row = 0
        beitem1.RowSpan = 2
        beitem1.SortVisible = False
        beitem1.Text = "送金予定日"
        beitem1.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem1.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem2.BackgroundColor = System.Drawing.Color.Empty
        beitem2.Column = 1
        beitem2.ColumnSpan = 1
        beitem2.ForeColor = System.Drawing.Color.Empty
        beitem2.Row = 0
        beitem2.RowSpan = 2
        beitem2.SortVisible = False
        beitem2.Text = "家主"
        beitem2.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem2.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem3.BackgroundColor = System.Drawing.Color.Empty
        beitem3.Column = 2
        beitem3.ColumnSpan = 1
        beitem3.ForeColor = System.Drawing.Color.Empty
        beitem3.Row = 0
        beitem3.RowSpan = 2
        beitem3.SortVisible = False
        beitem3.Text = "物件名"
        beitem3.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem3.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem4.BackgroundColor = System.Drawing.Color.Empty
        beitem4.Column = 3
        beitem4.ColumnSpan = 1
        beitem4.ForeColor = System.Drawing.Color.Empty
        beitem4.Row = 0
        beitem4.RowSpan = 2
        beitem4.SortVisible = False
        beitem4.Text = "金融機関"
        beitem4.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem4.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem5.BackgroundColor = System.Drawing.Color.Empty
        beitem5.Column = 4
        beitem5.ColumnSpan = 1
        beitem5.ForeColor = System.Drawing.Color.Empty
        beitem5.Row = 0
        beitem5.RowSpan = 2
        beitem5.SortVisible = False
        beitem5.Text = "支店名"
        beitem5.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem5.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem6.BackgroundColor = System.Drawing.Color.Empty
        beitem6.Column = 5
        beitem6.ColumnSpan = 1
        beitem6.ForeColor = System.Drawing.Color.Empty
        beitem6.Row = 0
        beitem6.RowSpan = 2
        beitem6.SortVisible = False
        beitem6.Text = "口座種別"
        beitem6.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem6.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem7.BackgroundColor = System.Drawing.Color.Empty
        beitem7.Column = 6
        beitem7.ColumnSpan = 1
        beitem7.ForeColor = System.Drawing.Color.Empty
        beitem7.Row = 0
        beitem7.RowSpan = 2
        beitem7.SortVisible = False
        beitem7.Text = "口座番号"
        beitem7.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem7.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem8.BackgroundColor = System.Drawing.Color.Empty
        beitem8.Column = 7
        beitem8.ColumnSpan = 1
        beitem8.ForeColor = System.Drawing.Color.Empty
        beitem8.Row = 0
        beitem8.RowSpan = 2
        beitem8.SortVisible = False
        beitem8.Text = "口座名義カナ"
        beitem8.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem8.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem9.BackgroundColor = System.Drawing.Color.Empty
        beitem9.Column = 8
        beitem9.ColumnSpan = 1
        beitem9.ForeColor = System.Drawing.Color.Empty
        beitem9.Row = 0
        beitem9.RowSpan = 1
        beitem9.SortVisible = False
        beitem9.Text = "通常"
        beitem9.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem9.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem10.BackgroundColor = System.Drawing.Color.Empty
        beitem10.Column = 9
        beitem10.ColumnSpan = 1
        beitem10.ForeColor = System.Drawing.Color.Empty
        beitem10.Row = 0
        beitem10.RowSpan = 1
        beitem10.SortVisible = False
        beitem10.Text = "返金"
        beitem10.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem10.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem11.BackgroundColor = System.Drawing.Color.Empty
        beitem11.Column = 10
        beitem11.ColumnSpan = 1
        beitem11.ForeColor = System.Drawing.Color.Empty
        beitem11.Row = 0
        beitem11.RowSpan = 1
        beitem11.SortVisible = False
        beitem11.Text = "控除"
        beitem11.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem11.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem12.BackgroundColor = System.Drawing.Color.Empty
        beitem12.Column = 11
        beitem12.ColumnSpan = 1
        beitem12.ForeColor = System.Drawing.Color.Empty
        beitem12.Row = 0
        beitem12.RowSpan = 2
        beitem12.SortVisible = False
        beitem12.Text = "振込手数料"
        beitem12.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem12.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem13.BackgroundColor = System.Drawing.Color.Empty
        beitem13.Column = 12
        beitem13.ColumnSpan = 1
        beitem13.ForeColor = System.Drawing.Color.Empty
        beitem13.Row = 0
        beitem13.RowSpan = 2
        beitem13.SortVisible = False
        beitem13.Text = "合計額"
        beitem13.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem13.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem1)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem2)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem3)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem4)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem5)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem6)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem7)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem8)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem9)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem10)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem11)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem12)
        Me.dgvSokinYoteiList.HeaderCells.Add(beitem13)
        Me.dgvSokinYoteiList.Location = New System.Drawing.Point(25, 176)
        Me.dgvSokinYoteiList.Name = "dgvSokinYoteiList"
        Me.dgvSokinYoteiList.ReadOnly = True
        Me.dgvSokinYoteiList.RowHeadersVisible = False
        Me.dgvSokinYoteiList.RowHeadersWidth = 51
        Me.dgvSokinYoteiList.RowTemplate.Height = 25
        Me.dgvSokinYoteiList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinYoteiList.Size = New System.Drawing.Size(1227, 260)
        Me.dgvSokinYoteiList.TabIndex = 96
        Me.dgvSokinYoteiList.TabStop = False
        '
        'colSOKIN_YOTEI_DATE
        '
        Me.colSOKIN_YOTEI_DATE.DataPropertyName = "SOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.Frozen = True
        Me.colSOKIN_YOTEI_DATE.HeaderText = "送金予定日"
        Me.colSOKIN_YOTEI_DATE.MinimumWidth = 6
        Me.colSOKIN_YOTEI_DATE.Name = "colSOKIN_YOTEI_DATE"
        Me.colSOKIN_YOTEI_DATE.ReadOnly = True
        Me.colSOKIN_YOTEI_DATE.Width = 90
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.Frozen = True
        Me.colOWNER_MEI.HeaderText = "家主"
        Me.colOWNER_MEI.MinimumWidth = 6
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 115
        '
        'colBUKKENMEI
        '
        Me.colBUKKENMEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKENMEI.Frozen = True
        Me.colBUKKENMEI.HeaderText = "物件名"
        Me.colBUKKENMEI.Name = "colBUKKENMEI"
        Me.colBUKKENMEI.ReadOnly = True
        Me.colBUKKENMEI.Width = 150
        '
        'colBANK_MEI_KANA
        '
        Me.colBANK_MEI_KANA.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI_KANA.HeaderText = "金融機関"
        Me.colBANK_MEI_KANA.MinimumWidth = 6
        Me.colBANK_MEI_KANA.Name = "colBANK_MEI_KANA"
        Me.colBANK_MEI_KANA.ReadOnly = True
        Me.colBANK_MEI_KANA.Width = 110
        '
        'colBRANCH_MEI_KANA
        '
        Me.colBRANCH_MEI_KANA.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI_KANA.HeaderText = "支店名"
        Me.colBRANCH_MEI_KANA.MinimumWidth = 6
        Me.colBRANCH_MEI_KANA.Name = "colBRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.ReadOnly = True
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.MinimumWidth = 6
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.ReadOnly = True
        Me.colKOUZA_KIND.Width = 65
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.MinimumWidth = 6
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.ReadOnly = True
        Me.colKOUZA_NO.Width = 85
        '
        'colKOUZA_MEIGI_KANA
        '
        Me.colKOUZA_MEIGI_KANA.DataPropertyName = "KOUZA_MEIGI_KANA"
        Me.colKOUZA_MEIGI_KANA.HeaderText = "口座名義カナ"
        Me.colKOUZA_MEIGI_KANA.MinimumWidth = 6
        Me.colKOUZA_MEIGI_KANA.Name = "colKOUZA_MEIGI_KANA"
        Me.colKOUZA_MEIGI_KANA.ReadOnly = True
        Me.colKOUZA_MEIGI_KANA.Width = 110
        '
        'colTsujo1
        '
        Me.colTsujo1.DataPropertyName = "SOUKIN"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colTsujo1.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTsujo1.HeaderText = "入金項目"
        Me.colTsujo1.MinimumWidth = 6
        Me.colTsujo1.Name = "colTsujo1"
        Me.colTsujo1.ReadOnly = True
        Me.colTsujo1.Width = 90
        '
        'colHenkinShiharai
        '
        Me.colHenkinShiharai.DataPropertyName = "HENKIN"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colHenkinShiharai.DefaultCellStyle = DataGridViewCellStyle3
        Me.colHenkinShiharai.HeaderText = "入金項目"
        Me.colHenkinShiharai.MinimumWidth = 6
        Me.colHenkinShiharai.Name = "colHenkinShiharai"
        Me.colHenkinShiharai.ReadOnly = True
        Me.colHenkinShiharai.Width = 90
        '
        'colKojoKingaku
        '
        Me.colKojoKingaku.DataPropertyName = "KOUJO"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colKojoKingaku.DefaultCellStyle = DataGridViewCellStyle4
        Me.colKojoKingaku.HeaderText = "入金項目"
        Me.colKojoKingaku.MinimumWidth = 6
        Me.colKojoKingaku.Name = "colKojoKingaku"
        Me.colKojoKingaku.ReadOnly = True
        Me.colKojoKingaku.Width = 90
        '
        'colFurikomiTesuryo
        '
        Me.colFurikomiTesuryo.DataPropertyName = "FEE"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colFurikomiTesuryo.DefaultCellStyle = DataGridViewCellStyle5
        Me.colFurikomiTesuryo.HeaderText = "振込手数料"
        Me.colFurikomiTesuryo.MinimumWidth = 6
        Me.colFurikomiTesuryo.Name = "colFurikomiTesuryo"
        Me.colFurikomiTesuryo.ReadOnly = True
        '
        'colSum1
        '
        Me.colSum1.DataPropertyName = "TOTAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colSum1.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSum1.HeaderText = "合計額"
        Me.colSum1.MinimumWidth = 6
        Me.colSum1.Name = "colSum1"
        Me.colSum1.ReadOnly = True
        Me.colSum1.Width = 90
        '
        'colOwner_ID
        '
        Me.colOwner_ID.DataPropertyName = "OWNER_ID"
        Me.colOwner_ID.HeaderText = "OWNER_ID"
        Me.colOwner_ID.MinimumWidth = 6
        Me.colOwner_ID.Name = "colOwner_ID"
        Me.colOwner_ID.ReadOnly = True
        Me.colOwner_ID.Visible = False
        Me.colOwner_ID.Width = 125
        '
        'colSOKINSAKI_KOUZA_SEQ
        '
        Me.colSOKINSAKI_KOUZA_SEQ.DataPropertyName = "SOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.HeaderText = "送金先口座番号"
        Me.colSOKINSAKI_KOUZA_SEQ.MinimumWidth = 6
        Me.colSOKINSAKI_KOUZA_SEQ.Name = "colSOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.ReadOnly = True
        Me.colSOKINSAKI_KOUZA_SEQ.Visible = False
        Me.colSOKINSAKI_KOUZA_SEQ.Width = 125
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        Me.colBUKKEN_NO.HeaderText = "物件番号"
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Visible = False
        '
        'dgvBukkenInfo
        '
        Me.dgvBukkenInfo.AllowUserToAddRows = False
        Me.dgvBukkenInfo.AllowUserToDeleteRows = False
        Me.dgvBukkenInfo.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBukkenInfo.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBukkenInfo.ColumnHeaderBorderStyle = Global.REMS.CustomHeaderDataGridView.HeaderCellBorderStyle.SingleLine
        Me.dgvBukkenInfo.ColumnHeaderRowCount = 2
        Me.dgvBukkenInfo.ColumnHeaderRowHeight = 20
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukkenInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvBukkenInfo.ColumnHeadersHeight = 40
        Me.dgvBukkenInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBukkenInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSeikyu_month, Me.colSeikyu_date, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colKYS_MEI, Me.colTsujo2, Me.colHenkin, Me.colSum2, Me.colKEIYAKU_STATUS})
        Me.dgvBukkenInfo.EnableHeadersVisualStyles = False
        beitem14.BackgroundColor = System.Drawing.Color.Empty
        beitem14.Column = 0
        beitem14.ColumnSpan = 1
        beitem14.ForeColor = System.Drawing.Color.Empty
        beitem14.Row = 0
        beitem14.RowSpan = 2
        beitem14.SortVisible = False
        beitem14.Text = "家賃月"
        beitem14.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem14.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem15.BackgroundColor = System.Drawing.Color.Empty
        beitem15.Column = 1
        beitem15.ColumnSpan = 1
        beitem15.ForeColor = System.Drawing.Color.Empty
        beitem15.Row = 0
        beitem15.RowSpan = 2
        beitem15.SortVisible = False
        beitem15.Text = "請求締日"
        beitem15.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem15.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem16.BackgroundColor = System.Drawing.Color.Empty
        beitem16.Column = 2
        beitem16.ColumnSpan = 1
        beitem16.ForeColor = System.Drawing.Color.Empty
        beitem16.Row = 0
        beitem16.RowSpan = 2
        beitem16.SortVisible = False
        beitem16.Text = "物件名"
        beitem16.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem16.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem17.BackgroundColor = System.Drawing.Color.Empty
        beitem17.Column = 3
        beitem17.ColumnSpan = 1
        beitem17.ForeColor = System.Drawing.Color.Empty
        beitem17.Row = 0
        beitem17.RowSpan = 2
        beitem17.SortVisible = False
        beitem17.Text = "部屋"
        beitem17.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem17.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem18.BackgroundColor = System.Drawing.Color.Empty
        beitem18.Column = 4
        beitem18.ColumnSpan = 1
        beitem18.ForeColor = System.Drawing.Color.Empty
        beitem18.Row = 0
        beitem18.RowSpan = 2
        beitem18.SortVisible = False
        beitem18.Text = "契約者"
        beitem18.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem18.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem19.BackgroundColor = System.Drawing.Color.Empty
        beitem19.Column = 5
        beitem19.ColumnSpan = 1
        beitem19.ForeColor = System.Drawing.Color.Empty
        beitem19.Row = 0
        beitem19.RowSpan = 1
        beitem19.SortVisible = False
        beitem19.Text = "通常"
        beitem19.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem19.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem20.BackgroundColor = System.Drawing.Color.Empty
        beitem20.Column = 6
        beitem20.ColumnSpan = 1
        beitem20.ForeColor = System.Drawing.Color.Empty
        beitem20.Row = 0
        beitem20.RowSpan = 1
        beitem20.SortVisible = False
        beitem20.Text = "返金"
        beitem20.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem20.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem21.BackgroundColor = System.Drawing.Color.Empty
        beitem21.Column = 7
        beitem21.ColumnSpan = 1
        beitem21.ForeColor = System.Drawing.Color.Empty
        beitem21.Row = 0
        beitem21.RowSpan = 2
        beitem21.SortVisible = False
        beitem21.Text = "合計額"
        beitem21.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem21.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        beitem22.BackgroundColor = System.Drawing.Color.Empty
        beitem22.Column = 8
        beitem22.ColumnSpan = 1
        beitem22.ForeColor = System.Drawing.Color.Empty
        beitem22.Row = 0
        beitem22.RowSpan = 2
        beitem22.SortVisible = False
        beitem22.Text = "契約状況"
        beitem22.TextAlign = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        beitem22.WrapMode = System.Windows.Forms.DataGridViewTriState.NotSet
        Me.dgvBukkenInfo.HeaderCells.Add(beitem14)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem15)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem16)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem17)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem18)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem19)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem20)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem21)
        Me.dgvBukkenInfo.HeaderCells.Add(beitem22)
        Me.dgvBukkenInfo.Location = New System.Drawing.Point(25, 462)
        Me.dgvBukkenInfo.Name = "dgvBukkenInfo"
        Me.dgvBukkenInfo.ReadOnly = True
        Me.dgvBukkenInfo.RowHeadersVisible = False
        Me.dgvBukkenInfo.RowHeadersWidth = 51
        Me.dgvBukkenInfo.RowTemplate.Height = 25
        Me.dgvBukkenInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukkenInfo.Size = New System.Drawing.Size(1227, 191)
        Me.dgvBukkenInfo.TabIndex = 97
        Me.dgvBukkenInfo.TabStop = False
        '
        'colSeikyu_month
        '
        Me.colSeikyu_month.DataPropertyName = "SEIKYU_MONTH"
        Me.colSeikyu_month.Frozen = True
        Me.colSeikyu_month.HeaderText = "家賃月"
        Me.colSeikyu_month.MinimumWidth = 6
        Me.colSeikyu_month.Name = "colSeikyu_month"
        Me.colSeikyu_month.ReadOnly = True
        Me.colSeikyu_month.Width = 80
        '
        'colSeikyu_date
        '
        Me.colSeikyu_date.DataPropertyName = "SEIKYU_DATE"
        Me.colSeikyu_date.Frozen = True
        Me.colSeikyu_date.HeaderText = "請求締日"
        Me.colSeikyu_date.MinimumWidth = 6
        Me.colSeikyu_date.Name = "colSeikyu_date"
        Me.colSeikyu_date.ReadOnly = True
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.Frozen = True
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 160
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.Frozen = True
        Me.colROOM_NO.HeaderText = "部屋"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 65
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "契約者"
        Me.colKYS_MEI.MinimumWidth = 6
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 112
        '
        'colTsujo2
        '
        Me.colTsujo2.DataPropertyName = "SEIKYU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colTsujo2.DefaultCellStyle = DataGridViewCellStyle8
        Me.colTsujo2.HeaderText = "入金項目"
        Me.colTsujo2.MinimumWidth = 6
        Me.colTsujo2.Name = "colTsujo2"
        Me.colTsujo2.ReadOnly = True
        Me.colTsujo2.Width = 90
        '
        'colHenkin
        '
        Me.colHenkin.DataPropertyName = "HENKIN"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colHenkin.DefaultCellStyle = DataGridViewCellStyle9
        Me.colHenkin.HeaderText = "入金項目"
        Me.colHenkin.MinimumWidth = 6
        Me.colHenkin.Name = "colHenkin"
        Me.colHenkin.ReadOnly = True
        Me.colHenkin.Width = 90
        '
        'colSum2
        '
        Me.colSum2.DataPropertyName = "TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colSum2.DefaultCellStyle = DataGridViewCellStyle10
        Me.colSum2.HeaderText = "合計額"
        Me.colSum2.MinimumWidth = 6
        Me.colSum2.Name = "colSum2"
        Me.colSum2.ReadOnly = True
        Me.colSum2.Width = 90
        '
        'colKEIYAKU_STATUS
        '
        Me.colKEIYAKU_STATUS.DataPropertyName = "KEIYAKU_STATUS"
        Me.colKEIYAKU_STATUS.HeaderText = "契約状況"
        Me.colKEIYAKU_STATUS.MinimumWidth = 6
        Me.colKEIYAKU_STATUS.Name = "colKEIYAKU_STATUS"
        Me.colKEIYAKU_STATUS.ReadOnly = True
        Me.colKEIYAKU_STATUS.Width = 90
        '
        'txtBukkenNo
        '
        Me.txtBukkenNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukkenNo.Location = New System.Drawing.Point(109, 130)
        Me.txtBukkenNo.MaxLength = 9
        Me.txtBukkenNo.Name = "txtBukkenNo"
        Me.txtBukkenNo.Size = New System.Drawing.Size(100, 27)
        Me.txtBukkenNo.TabIndex = 4
        Me.txtBukkenNo.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtOwnerId
        '
        Me.txtOwnerId.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOwnerId.Location = New System.Drawing.Point(109, 97)
        Me.txtOwnerId.MaxLength = 9
        Me.txtOwnerId.Name = "txtOwnerId"
        Me.txtOwnerId.Size = New System.Drawing.Size(100, 27)
        Me.txtOwnerId.TabIndex = 2
        Me.txtOwnerId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmSokinMeisai
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 681)
        Me.Controls.Add(Me.txtOwnerId)
        Me.Controls.Add(Me.txtBukkenNo)
        Me.Controls.Add(Me.dgvBukkenInfo)
        Me.Controls.Add(Me.dgvSokinYoteiList)
        Me.Controls.Add(Me.lblOwnerMei)
        Me.Controls.Add(Me.btnOwnerSearch)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSokinYoteiDateTo)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblBukkenMei)
        Me.Controls.Add(Me.txtSokinYoteiDateFrom)
        Me.Controls.Add(Me.btnBukkenSearch)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmSokinMeisai"
        Me.Text = "送金明細"
        CType(Me.dgvSokinYoteiList, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvBukkenInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtSokinYoteiDateTo As NullableDateTimePicker2
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents lblBukkenMei As Label
    Friend WithEvents txtSokinYoteiDateFrom As NullableDateTimePicker2
    Friend WithEvents btnBukkenSearch As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblOwnerMei As Label
    Friend WithEvents btnOwnerSearch As Button
    Friend WithEvents dgvSokinYoteiList As CustomHeaderDataGridView
    Friend WithEvents dgvBukkenInfo As CustomHeaderDataGridView
    Friend WithEvents txtBukkenNo As TextBox
    Friend WithEvents txtOwnerId As TextBox
    Friend WithEvents colBuuken_ID As DataGridViewTextBoxColumn
    Friend WithEvents colRoom_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyaku_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_YOTEI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKENMEI As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colTsujo1 As DataGridViewTextBoxColumn
    Friend WithEvents colHenkinShiharai As DataGridViewTextBoxColumn
    Friend WithEvents colKojoKingaku As DataGridViewTextBoxColumn
    Friend WithEvents colFurikomiTesuryo As DataGridViewTextBoxColumn
    Friend WithEvents colSum1 As DataGridViewTextBoxColumn
    Friend WithEvents colOwner_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSOKINSAKI_KOUZA_SEQ As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyu_month As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyu_date As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTsujo2 As DataGridViewTextBoxColumn
    Friend WithEvents colHenkin As DataGridViewTextBoxColumn
    Friend WithEvents colSum2 As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_STATUS As DataGridViewTextBoxColumn
End Class
