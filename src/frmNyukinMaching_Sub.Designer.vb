<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNyukinMaching_Sub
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvMinyukin = New System.Windows.Forms.DataGridView()
        Me.txtKys_Mei = New System.Windows.Forms.TextBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSelect = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
        Me.btnKys = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKana = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSEIKYU_MONTH_To = New Global.REMS.NullableDateTimePicker2()
        Me.txtSEIKYU_MONTH_From = New Global.REMS.NullableDateTimePicker2()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSeikyu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.lblNyukin_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.lblMishu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.btnkaizyo = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.colChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMISHU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMinyukin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvMinyukin
        '
        Me.dgvMinyukin.AllowUserToAddRows = False
        Me.dgvMinyukin.AllowUserToDeleteRows = False
        Me.dgvMinyukin.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvMinyukin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMinyukin.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvMinyukin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvMinyukin.ColumnHeadersHeight = 29
        Me.dgvMinyukin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMinyukin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChk, Me.colKYS_MEI, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSEIKYU_MONTH, Me.colSEIKYU_DATE, Me.colNYUKIN_ITEM_MEI, Me.colSEIKYU_GAKU, Me.colNYUKIN_GAKU, Me.colMISHU, Me.colSEIKYU_ID, Me.colSEQ_NO, Me.colSEIKYUSAKI_ID, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colNYUKIN_ITEM})
        Me.dgvMinyukin.EnableHeadersVisualStyles = False
        Me.dgvMinyukin.Location = New System.Drawing.Point(13, 130)
        Me.dgvMinyukin.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.dgvMinyukin.Name = "dgvMinyukin"
        Me.dgvMinyukin.RowHeadersVisible = False
        Me.dgvMinyukin.RowHeadersWidth = 51
        Me.dgvMinyukin.RowTemplate.Height = 25
        Me.dgvMinyukin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinyukin.Size = New System.Drawing.Size(1162, 301)
        Me.dgvMinyukin.TabIndex = 12
        Me.dgvMinyukin.TabStop = False
        '
        'txtKys_Mei
        '
        Me.txtKys_Mei.Enabled = False
        Me.txtKys_Mei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKys_Mei.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtKys_Mei.Location = New System.Drawing.Point(236, 13)
        Me.txtKys_Mei.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtKys_Mei.MaxLength = 9
        Me.txtKys_Mei.Name = "txtKys_Mei"
        Me.txtKys_Mei.Size = New System.Drawing.Size(400, 25)
        Me.txtKys_Mei.TabIndex = 2
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(971, 13)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 35)
        Me.btnClear.TabIndex = 10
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
        Me.btnSearch.Location = New System.Drawing.Point(871, 13)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 35)
        Me.btnSearch.TabIndex = 9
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
        Me.btnEnd.Location = New System.Drawing.Point(1072, 13)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(100, 35)
        Me.btnEnd.TabIndex = 11
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnSelect
        '
        Me.btnSelect.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSelect.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSelect.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSelect.FlatAppearance.BorderSize = 0
        Me.btnSelect.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSelect.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSelect.Location = New System.Drawing.Point(1067, 440)
        Me.btnSelect.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(105, 35)
        Me.btnSelect.TabIndex = 13
        Me.btnSelect.Text = "選択"
        Me.btnSelect.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSelect.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(12, 13)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 23)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "請求先ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYUSAKI_ID
        '
        Me.txtSEIKYUSAKI_ID.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSEIKYUSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(106, 13)
        Me.txtSEIKYUSAKI_ID.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtSEIKYUSAKI_ID.MaxLength = 9
        Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(101, 25)
        Me.txtSEIKYUSAKI_ID.TabIndex = 0
        '
        'btnKys
        '
        Me.btnKys.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKys.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKys.Location = New System.Drawing.Point(209, 13)
        Me.btnKys.Margin = New System.Windows.Forms.Padding(0)
        Me.btnKys.Name = "btnKys"
        Me.btnKys.Size = New System.Drawing.Size(24, 25)
        Me.btnKys.TabIndex = 1
        Me.btnKys.Text = "🔍"
        Me.btnKys.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(12, 41)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 23)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "請求先カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKana
        '
        Me.txtKana.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKana.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKana.Location = New System.Drawing.Point(106, 41)
        Me.txtKana.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.txtKana.MaxLength = 9
        Me.txtKana.Name = "txtKana"
        Me.txtKana.Size = New System.Drawing.Size(291, 25)
        Me.txtKana.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(242, 72)
        Me.Label1.Margin = New System.Windows.Forms.Padding(1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(18, 17)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "～"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSEIKYU_MONTH_To
        '
        Me.txtSEIKYU_MONTH_To.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH_To.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSEIKYU_MONTH_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH_To.Location = New System.Drawing.Point(266, 69)
        Me.txtSEIKYU_MONTH_To.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSEIKYU_MONTH_To.Name = "txtSEIKYU_MONTH_To"
        Me.txtSEIKYU_MONTH_To.Size = New System.Drawing.Size(131, 25)
        Me.txtSEIKYU_MONTH_To.TabIndex = 8
        Me.txtSEIKYU_MONTH_To.Value = New Date(2023, 7, 18, 8, 41, 6, 926)
        '
        'txtSEIKYU_MONTH_From
        '
        Me.txtSEIKYU_MONTH_From.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH_From.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSEIKYU_MONTH_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH_From.Location = New System.Drawing.Point(106, 69)
        Me.txtSEIKYU_MONTH_From.Margin = New System.Windows.Forms.Padding(1)
        Me.txtSEIKYU_MONTH_From.Name = "txtSEIKYU_MONTH_From"
        Me.txtSEIKYU_MONTH_From.Size = New System.Drawing.Size(131, 25)
        Me.txtSEIKYU_MONTH_From.TabIndex = 6
        Me.txtSEIKYU_MONTH_From.Value = New Date(2023, 7, 18, 8, 41, 6, 947)
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label4.Location = New System.Drawing.Point(12, 72)
        Me.Label4.Margin = New System.Windows.Forms.Padding(1, 0, 1, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(57, 17)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "家賃月"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu_Gaku_Gokei
        '
        Me.lblSeikyu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_Gaku_Gokei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSeikyu_Gaku_Gokei.Location = New System.Drawing.Point(853, 105)
        Me.lblSeikyu_Gaku_Gokei.Name = "lblSeikyu_Gaku_Gokei"
        Me.lblSeikyu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_Gaku_Gokei.Size = New System.Drawing.Size(100, 21)
        Me.lblSeikyu_Gaku_Gokei.TabIndex = 148
        Me.lblSeikyu_Gaku_Gokei.Text = "10,000,000,000"
        Me.lblSeikyu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblNyukin_Gaku_Gokei
        '
        Me.lblNyukin_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyukin_Gaku_Gokei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblNyukin_Gaku_Gokei.Location = New System.Drawing.Point(954, 105)
        Me.lblNyukin_Gaku_Gokei.Name = "lblNyukin_Gaku_Gokei"
        Me.lblNyukin_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblNyukin_Gaku_Gokei.Size = New System.Drawing.Size(100, 21)
        Me.lblNyukin_Gaku_Gokei.TabIndex = 149
        Me.lblNyukin_Gaku_Gokei.Text = "10,000,000,000"
        Me.lblNyukin_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMishu_Gaku_Gokei
        '
        Me.lblMishu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMishu_Gaku_Gokei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblMishu_Gaku_Gokei.Location = New System.Drawing.Point(1055, 105)
        Me.lblMishu_Gaku_Gokei.Name = "lblMishu_Gaku_Gokei"
        Me.lblMishu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblMishu_Gaku_Gokei.Size = New System.Drawing.Size(100, 21)
        Me.lblMishu_Gaku_Gokei.TabIndex = 150
        Me.lblMishu_Gaku_Gokei.Text = "10,000,000,000"
        Me.lblMishu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'btnkaizyo
        '
        Me.btnkaizyo.Location = New System.Drawing.Point(106, 97)
        Me.btnkaizyo.Name = "btnkaizyo"
        Me.btnkaizyo.Size = New System.Drawing.Size(90, 30)
        Me.btnkaizyo.TabIndex = 152
        Me.btnkaizyo.TabStop = False
        Me.btnkaizyo.Text = "全解除"
        Me.btnkaizyo.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(12, 97)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 151
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'colChk
        '
        Me.colChk.Frozen = True
        Me.colChk.HeaderText = "#"
        Me.colChk.MinimumWidth = 8
        Me.colChk.Name = "colChk"
        Me.colChk.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colChk.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colChk.Width = 30
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.Frozen = True
        Me.colKYS_MEI.HeaderText = "契約者名"
        Me.colKYS_MEI.MinimumWidth = 6
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKYS_MEI.Width = 125
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.Frozen = True
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBUKKEN_MEI.Width = 250
        '
        'colROOM_NO
        '
        Me.colROOM_NO.Frozen = True
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colROOM_NO.Width = 80
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.Frozen = True
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.MinimumWidth = 6
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        Me.colSEIKYU_MONTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_MONTH.Width = 80
        '
        'colSEIKYU_DATE
        '
        Me.colSEIKYU_DATE.HeaderText = "請求締日"
        Me.colSEIKYU_DATE.MinimumWidth = 6
        Me.colSEIKYU_DATE.Name = "colSEIKYU_DATE"
        Me.colSEIKYU_DATE.ReadOnly = True
        Me.colSEIKYU_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_DATE.Width = 115
        '
        'colNYUKIN_ITEM_MEI
        '
        Me.colNYUKIN_ITEM_MEI.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_MEI.MinimumWidth = 8
        Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNYUKIN_ITEM_MEI.Width = 160
        '
        'colSEIKYU_GAKU
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSEIKYU_GAKU.HeaderText = "請求額(税込)"
        Me.colSEIKYU_GAKU.MinimumWidth = 6
        Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
        Me.colSEIKYU_GAKU.ReadOnly = True
        Me.colSEIKYU_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colNYUKIN_GAKU
        '
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle3
        Me.colNYUKIN_GAKU.HeaderText = "入金額"
        Me.colNYUKIN_GAKU.MinimumWidth = 6
        Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
        Me.colNYUKIN_GAKU.ReadOnly = True
        Me.colNYUKIN_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMISHU
        '
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colMISHU.DefaultCellStyle = DataGridViewCellStyle4
        Me.colMISHU.HeaderText = "未収金"
        Me.colMISHU.MinimumWidth = 6
        Me.colMISHU.Name = "colMISHU"
        Me.colMISHU.ReadOnly = True
        Me.colMISHU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSEIKYU_ID
        '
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
        Me.colSEQ_NO.HeaderText = "請求連番"
        Me.colSEQ_NO.MinimumWidth = 8
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.Visible = False
        Me.colSEQ_NO.Width = 150
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.MinimumWidth = 8
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.Visible = False
        Me.colSEIKYUSAKI_ID.Width = 125
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.MinimumWidth = 8
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.Visible = False
        Me.colBUKKEN_ID.Width = 125
        '
        'colROOM_ID
        '
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.MinimumWidth = 8
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.Visible = False
        Me.colROOM_ID.Width = 125
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.MinimumWidth = 8
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.Visible = False
        Me.colNYUKIN_ITEM.Width = 125
        '
        'frmNyukinMaching_Sub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 485)
        Me.Controls.Add(Me.btnkaizyo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.lblMishu_Gaku_Gokei)
        Me.Controls.Add(Me.lblNyukin_Gaku_Gokei)
        Me.Controls.Add(Me.lblSeikyu_Gaku_Gokei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSEIKYU_MONTH_To)
        Me.Controls.Add(Me.txtSEIKYU_MONTH_From)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKana)
        Me.Controls.Add(Me.btnKys)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.dgvMinyukin)
        Me.Controls.Add(Me.txtKys_Mei)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 1, 3, 1)
        Me.Name = "frmNyukinMaching_Sub"
        Me.Text = "請求選択画面"
        CType(Me.dgvMinyukin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvMinyukin As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKys_Mei As System.Windows.Forms.TextBox
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents dgvSeikyuList As System.Windows.Forms.DataGridView
    Friend WithEvents colSEIKYU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents colBukkenmei As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colHeyabangou As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakushamei As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeikyutsuki As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuhi As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeikyugaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNyukingaku As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMishukin As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSEIKYUSAKI_ID As System.Windows.Forms.TextBox
    Friend WithEvents btnKys As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKana As System.Windows.Forms.TextBox
    Friend WithEvents txtSEIKYU_MONTH_To As Global.REMS.NullableDateTimePicker2
    Friend WithEvents txtSEIKYU_MONTH_From As Global.REMS.NullableDateTimePicker2
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents lblSeikyu_Gaku_Gokei As System.Windows.Forms.Label
    Friend WithEvents lblNyukin_Gaku_Gokei As System.Windows.Forms.Label
    Friend WithEvents lblMishu_Gaku_Gokei As System.Windows.Forms.Label
    Friend WithEvents btnkaizyo As System.Windows.Forms.Button
    Friend WithEvents btnSentaku As System.Windows.Forms.Button
    Friend WithEvents colChk As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents colKYS_MEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_DATE As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colMISHU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
