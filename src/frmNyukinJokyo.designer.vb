<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNyukinJokyo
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
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle33 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtBukken_From = New System.Windows.Forms.TextBox()
        Me.btnBukken_From = New System.Windows.Forms.Button()
        Me.lblBukken_From = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtBukken_To = New System.Windows.Forms.TextBox()
        Me.btnBukken_To = New System.Windows.Forms.Button()
        Me.lblBukken_To = New System.Windows.Forms.Label()
        Me.txtKysId = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnKYS_Mei_Kensaku = New System.Windows.Forms.Button()
        Me.lblKysMei = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtNyukinHi = New REMS.NullableDateTimePicker2()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.dgvNyukinJokyoList = New System.Windows.Forms.DataGridView()
        Me.RoundLabel1 = New REMS.RoundLabel()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.RoundLabel2 = New REMS.RoundLabel()
        Me.RoundLabel3 = New REMS.RoundLabel()
        Me.btn6MosBefore = New System.Windows.Forms.Button()
        Me.btn6MosLater = New System.Windows.Forms.Button()
        Me.lblOwnerID = New System.Windows.Forms.Label()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_01 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_02 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_03 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_04 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_05 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_06 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_07 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_08 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_09 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_10 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_11 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMonth_12 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvNyukinJokyoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(824, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 9
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(698, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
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
        Me.btnSearch.Location = New System.Drawing.Point(572, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(950, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 10
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "物件番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBukken_From
        '
        Me.txtBukken_From.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukken_From.Location = New System.Drawing.Point(110, 64)
        Me.txtBukken_From.MaxLength = 9
        Me.txtBukken_From.Name = "txtBukken_From"
        Me.txtBukken_From.Size = New System.Drawing.Size(100, 27)
        Me.txtBukken_From.TabIndex = 0
        Me.txtBukken_From.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken_From
        '
        Me.btnBukken_From.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken_From.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken_From.Location = New System.Drawing.Point(216, 64)
        Me.btnBukken_From.Name = "btnBukken_From"
        Me.btnBukken_From.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken_From.TabIndex = 1
        Me.btnBukken_From.Text = "🔍"
        Me.btnBukken_From.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBukken_From.UseVisualStyleBackColor = True
        '
        'lblBukken_From
        '
        Me.lblBukken_From.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_From.Location = New System.Drawing.Point(249, 64)
        Me.lblBukken_From.Name = "lblBukken_From"
        Me.lblBukken_From.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_From.Size = New System.Drawing.Size(320, 27)
        Me.lblBukken_From.TabIndex = 1
        Me.lblBukken_From.Text = "物件名From"
        Me.lblBukken_From.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(575, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBukken_To
        '
        Me.txtBukken_To.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukken_To.Location = New System.Drawing.Point(608, 65)
        Me.txtBukken_To.MaxLength = 9
        Me.txtBukken_To.Name = "txtBukken_To"
        Me.txtBukken_To.Size = New System.Drawing.Size(100, 27)
        Me.txtBukken_To.TabIndex = 2
        Me.txtBukken_To.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken_To
        '
        Me.btnBukken_To.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken_To.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken_To.Location = New System.Drawing.Point(714, 65)
        Me.btnBukken_To.Name = "btnBukken_To"
        Me.btnBukken_To.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken_To.TabIndex = 3
        Me.btnBukken_To.Text = "🔍"
        Me.btnBukken_To.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBukken_To.UseVisualStyleBackColor = True
        '
        'lblBukken_To
        '
        Me.lblBukken_To.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_To.Location = New System.Drawing.Point(747, 65)
        Me.lblBukken_To.Name = "lblBukken_To"
        Me.lblBukken_To.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_To.Size = New System.Drawing.Size(320, 27)
        Me.lblBukken_To.TabIndex = 3
        Me.lblBukken_To.Text = "物件名To"
        Me.lblBukken_To.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKysId
        '
        Me.txtKysId.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKysId.Location = New System.Drawing.Point(110, 97)
        Me.txtKysId.MaxLength = 9
        Me.txtKysId.Name = "txtKysId"
        Me.txtKysId.Size = New System.Drawing.Size(100, 27)
        Me.txtKysId.TabIndex = 4
        Me.txtKysId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 27)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "契約者"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKYS_Mei_Kensaku
        '
        Me.btnKYS_Mei_Kensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKYS_Mei_Kensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKYS_Mei_Kensaku.Location = New System.Drawing.Point(216, 97)
        Me.btnKYS_Mei_Kensaku.Name = "btnKYS_Mei_Kensaku"
        Me.btnKYS_Mei_Kensaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKYS_Mei_Kensaku.TabIndex = 5
        Me.btnKYS_Mei_Kensaku.Text = "🔍"
        Me.btnKYS_Mei_Kensaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnKYS_Mei_Kensaku.UseVisualStyleBackColor = True
        '
        'lblKysMei
        '
        Me.lblKysMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKysMei.Location = New System.Drawing.Point(249, 97)
        Me.lblKysMei.Name = "lblKysMei"
        Me.lblKysMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKysMei.Size = New System.Drawing.Size(450, 27)
        Me.lblKysMei.TabIndex = 5
        Me.lblKysMei.Text = "契約者名"
        Me.lblKysMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 27)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "入金日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukinHi
        '
        Me.txtNyukinHi.CustomFormat = "yyyy/MM"
        Me.txtNyukinHi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukinHi.Location = New System.Drawing.Point(110, 130)
        Me.txtNyukinHi.Name = "txtNyukinHi"
        Me.txtNyukinHi.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukinHi.TabIndex = 6
        Me.txtNyukinHi.Value = New Date(2022, 8, 8, 9, 19, 18, 281)
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(249, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(82, 27)
        Me.Label8.TabIndex = 104
        Me.Label8.Text = "までの1年間"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvNyukinJokyoList
        '
        Me.dgvNyukinJokyoList.AllowUserToAddRows = False
        Me.dgvNyukinJokyoList.AllowUserToDeleteRows = False
        Me.dgvNyukinJokyoList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNyukinJokyoList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNyukinJokyoList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNyukinJokyoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvNyukinJokyoList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNyukinJokyoList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_ID, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colKYS_MEI, Me.colSURPLUS_GAKU, Me.colMonth_01, Me.colMonth_02, Me.colMonth_03, Me.colMonth_04, Me.colMonth_05, Me.colMonth_06, Me.colMonth_07, Me.colMonth_08, Me.colMonth_09, Me.colMonth_10, Me.colMonth_11, Me.colMonth_12, Me.colKEIYAKU_ID, Me.colSEIKYUSAKI_ID})
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle14.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle14.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.ControlLight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvNyukinJokyoList.DefaultCellStyle = DataGridViewCellStyle14
        Me.dgvNyukinJokyoList.EnableHeadersVisualStyles = False
        Me.dgvNyukinJokyoList.Location = New System.Drawing.Point(25, 168)
        Me.dgvNyukinJokyoList.Name = "dgvNyukinJokyoList"
        Me.dgvNyukinJokyoList.ReadOnly = True
        Me.dgvNyukinJokyoList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvNyukinJokyoList.RowHeadersVisible = False
        Me.dgvNyukinJokyoList.RowHeadersWidth = 51
        Me.dgvNyukinJokyoList.RowTemplate.Height = 25
        Me.dgvNyukinJokyoList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgvNyukinJokyoList.ShowCellToolTips = False
        Me.dgvNyukinJokyoList.Size = New System.Drawing.Size(1047, 381)
        Me.dgvNyukinJokyoList.TabIndex = 107
        Me.dgvNyukinJokyoList.TabStop = False
        '
        'RoundLabel1
        '
        Me.RoundLabel1.BackColor = System.Drawing.SystemColors.ControlLight
        Me.RoundLabel1.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RoundLabel1.Location = New System.Drawing.Point(730, 108)
        Me.RoundLabel1.Name = "RoundLabel1"
        Me.RoundLabel1.Round = 10.0!
        Me.RoundLabel1.Size = New System.Drawing.Size(300, 40)
        Me.RoundLabel1.TabIndex = 108
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.SystemColors.Control
        Me.Label2.ForeColor = System.Drawing.Color.Blue
        Me.Label2.Location = New System.Drawing.Point(751, 119)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(87, 20)
        Me.Label2.TabIndex = 109
        Me.Label2.Text = "青：入金済み"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.BackColor = System.Drawing.SystemColors.Control
        Me.Label4.ForeColor = System.Drawing.Color.Red
        Me.Label4.Location = New System.Drawing.Point(937, 119)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 20)
        Me.Label4.TabIndex = 109
        Me.Label4.Text = "赤：未入金"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.BackColor = System.Drawing.SystemColors.Control
        Me.Label6.ForeColor = System.Drawing.Color.Green
        Me.Label6.Location = New System.Drawing.Point(844, 119)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(87, 20)
        Me.Label6.TabIndex = 109
        Me.Label6.Text = "緑：一部入金"
        '
        'RoundLabel2
        '
        Me.RoundLabel2.AutoSize = True
        Me.RoundLabel2.BackColor = System.Drawing.SystemColors.Control
        Me.RoundLabel2.Location = New System.Drawing.Point(741, 98)
        Me.RoundLabel2.Name = "RoundLabel2"
        Me.RoundLabel2.Round = 10.0!
        Me.RoundLabel2.Size = New System.Drawing.Size(61, 20)
        Me.RoundLabel2.TabIndex = 110
        Me.RoundLabel2.Text = "色の凡例"
        '
        'RoundLabel3
        '
        Me.RoundLabel3.BackColor = System.Drawing.SystemColors.Control
        Me.RoundLabel3.ForeColor = System.Drawing.SystemColors.WindowText
        Me.RoundLabel3.Location = New System.Drawing.Point(731, 109)
        Me.RoundLabel3.Name = "RoundLabel3"
        Me.RoundLabel3.Round = 10.0!
        Me.RoundLabel3.Size = New System.Drawing.Size(298, 38)
        Me.RoundLabel3.TabIndex = 111
        '
        'btn6MosBefore
        '
        Me.btn6MosBefore.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btn6MosBefore.Location = New System.Drawing.Point(355, 133)
        Me.btn6MosBefore.Name = "btn6MosBefore"
        Me.btn6MosBefore.Size = New System.Drawing.Size(90, 25)
        Me.btn6MosBefore.TabIndex = 112
        Me.btn6MosBefore.TabStop = False
        Me.btn6MosBefore.Text = "⇦ 6か月前へ"
        Me.btn6MosBefore.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn6MosBefore.UseVisualStyleBackColor = True
        '
        'btn6MosLater
        '
        Me.btn6MosLater.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btn6MosLater.Location = New System.Drawing.Point(451, 133)
        Me.btn6MosLater.Name = "btn6MosLater"
        Me.btn6MosLater.Size = New System.Drawing.Size(90, 25)
        Me.btn6MosLater.TabIndex = 112
        Me.btn6MosLater.TabStop = False
        Me.btn6MosLater.Text = "6か月後へ ⇨"
        Me.btn6MosLater.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btn6MosLater.UseVisualStyleBackColor = True
        '
        'lblOwnerID
        '
        Me.lblOwnerID.AutoSize = True
        Me.lblOwnerID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOwnerID.Location = New System.Drawing.Point(393, 22)
        Me.lblOwnerID.Name = "lblOwnerID"
        Me.lblOwnerID.Size = New System.Drawing.Size(52, 22)
        Me.lblOwnerID.TabIndex = 208
        Me.lblOwnerID.Text = "家主ID"
        Me.lblOwnerID.Visible = False
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.MinimumWidth = 6
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.ReadOnly = True
        Me.colBUKKEN_ID.Visible = False
        Me.colBUKKEN_ID.Width = 125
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
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "請求先名"
        Me.colKYS_MEI.MinimumWidth = 6
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 150
        '
        'colSURPLUS_GAKU
        '
        Me.colSURPLUS_GAKU.DataPropertyName = "SURPLUS_GAKU"
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.Format = "#,0"
        Me.colSURPLUS_GAKU.DefaultCellStyle = DataGridViewCellStyle19
        Me.colSURPLUS_GAKU.HeaderText = "過剰金"
        Me.colSURPLUS_GAKU.Name = "colSURPLUS_GAKU"
        Me.colSURPLUS_GAKU.ReadOnly = True
        '
        'colMonth_01
        '
        Me.colMonth_01.DataPropertyName = "NYUKINGAKU01"
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle20.Format = "#,0"
        DataGridViewCellStyle20.NullValue = Nothing
        Me.colMonth_01.DefaultCellStyle = DataGridViewCellStyle20
        Me.colMonth_01.HeaderText = "2022/01"
        Me.colMonth_01.MinimumWidth = 6
        Me.colMonth_01.Name = "colMonth_01"
        Me.colMonth_01.ReadOnly = True
        Me.colMonth_01.Width = 80
        '
        'colMonth_02
        '
        Me.colMonth_02.DataPropertyName = "NYUKINGAKU02"
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle21.Format = "#,0"
        Me.colMonth_02.DefaultCellStyle = DataGridViewCellStyle21
        Me.colMonth_02.HeaderText = "2022/02"
        Me.colMonth_02.MinimumWidth = 6
        Me.colMonth_02.Name = "colMonth_02"
        Me.colMonth_02.ReadOnly = True
        Me.colMonth_02.Width = 80
        '
        'colMonth_03
        '
        Me.colMonth_03.DataPropertyName = "NYUKINGAKU03"
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle30.Format = "#,0"
        Me.colMonth_03.DefaultCellStyle = DataGridViewCellStyle30
        Me.colMonth_03.HeaderText = "2022/03"
        Me.colMonth_03.MinimumWidth = 6
        Me.colMonth_03.Name = "colMonth_03"
        Me.colMonth_03.ReadOnly = True
        Me.colMonth_03.Width = 80
        '
        'colMonth_04
        '
        Me.colMonth_04.DataPropertyName = "NYUKINGAKU04"
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle31.Format = "#,0"
        Me.colMonth_04.DefaultCellStyle = DataGridViewCellStyle31
        Me.colMonth_04.HeaderText = "2022/04"
        Me.colMonth_04.MinimumWidth = 6
        Me.colMonth_04.Name = "colMonth_04"
        Me.colMonth_04.ReadOnly = True
        Me.colMonth_04.Width = 80
        '
        'colMonth_05
        '
        Me.colMonth_05.DataPropertyName = "NYUKINGAKU05"
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle32.Format = "#,0"
        Me.colMonth_05.DefaultCellStyle = DataGridViewCellStyle32
        Me.colMonth_05.HeaderText = "2022/05"
        Me.colMonth_05.MinimumWidth = 6
        Me.colMonth_05.Name = "colMonth_05"
        Me.colMonth_05.ReadOnly = True
        Me.colMonth_05.Width = 80
        '
        'colMonth_06
        '
        Me.colMonth_06.DataPropertyName = "NYUKINGAKU06"
        DataGridViewCellStyle33.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle33.Format = "#,0"
        Me.colMonth_06.DefaultCellStyle = DataGridViewCellStyle33
        Me.colMonth_06.HeaderText = "2022/06"
        Me.colMonth_06.MinimumWidth = 6
        Me.colMonth_06.Name = "colMonth_06"
        Me.colMonth_06.ReadOnly = True
        Me.colMonth_06.Width = 80
        '
        'colMonth_07
        '
        Me.colMonth_07.DataPropertyName = "NYUKINGAKU07"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colMonth_07.DefaultCellStyle = DataGridViewCellStyle10
        Me.colMonth_07.HeaderText = "2022/07"
        Me.colMonth_07.MinimumWidth = 6
        Me.colMonth_07.Name = "colMonth_07"
        Me.colMonth_07.ReadOnly = True
        Me.colMonth_07.Width = 80
        '
        'colMonth_08
        '
        Me.colMonth_08.DataPropertyName = "NYUKINGAKU08"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colMonth_08.DefaultCellStyle = DataGridViewCellStyle11
        Me.colMonth_08.HeaderText = "2022/08"
        Me.colMonth_08.MinimumWidth = 6
        Me.colMonth_08.Name = "colMonth_08"
        Me.colMonth_08.ReadOnly = True
        Me.colMonth_08.Width = 80
        '
        'colMonth_09
        '
        Me.colMonth_09.DataPropertyName = "NYUKINGAKU09"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colMonth_09.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMonth_09.HeaderText = "2022/09"
        Me.colMonth_09.MinimumWidth = 6
        Me.colMonth_09.Name = "colMonth_09"
        Me.colMonth_09.ReadOnly = True
        Me.colMonth_09.Width = 80
        '
        'colMonth_10
        '
        Me.colMonth_10.DataPropertyName = "NYUKINGAKU10"
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#,0"
        Me.colMonth_10.DefaultCellStyle = DataGridViewCellStyle17
        Me.colMonth_10.HeaderText = "2022/10"
        Me.colMonth_10.MinimumWidth = 6
        Me.colMonth_10.Name = "colMonth_10"
        Me.colMonth_10.ReadOnly = True
        Me.colMonth_10.Width = 80
        '
        'colMonth_11
        '
        Me.colMonth_11.DataPropertyName = "NYUKINGAKU11"
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,0"
        Me.colMonth_11.DefaultCellStyle = DataGridViewCellStyle15
        Me.colMonth_11.HeaderText = "2022/11"
        Me.colMonth_11.MinimumWidth = 6
        Me.colMonth_11.Name = "colMonth_11"
        Me.colMonth_11.ReadOnly = True
        Me.colMonth_11.Width = 80
        '
        'colMonth_12
        '
        Me.colMonth_12.DataPropertyName = "NYUKINGAKU12"
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,0"
        Me.colMonth_12.DefaultCellStyle = DataGridViewCellStyle16
        Me.colMonth_12.HeaderText = "2022/12"
        Me.colMonth_12.MinimumWidth = 6
        Me.colMonth_12.Name = "colMonth_12"
        Me.colMonth_12.ReadOnly = True
        Me.colMonth_12.Width = 80
        '
        'colKEIYAKU_ID
        '
        Me.colKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID.HeaderText = "契約ID"
        Me.colKEIYAKU_ID.Name = "colKEIYAKU_ID"
        Me.colKEIYAKU_ID.ReadOnly = True
        Me.colKEIYAKU_ID.Visible = False
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.ReadOnly = True
        Me.colSEIKYUSAKI_ID.Visible = False
        '
        'frmNyukinJokyo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1084, 561)
        Me.Controls.Add(Me.lblOwnerID)
        Me.Controls.Add(Me.btn6MosLater)
        Me.Controls.Add(Me.btn6MosBefore)
        Me.Controls.Add(Me.RoundLabel2)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.RoundLabel3)
        Me.Controls.Add(Me.RoundLabel1)
        Me.Controls.Add(Me.dgvNyukinJokyoList)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtNyukinHi)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblKysMei)
        Me.Controls.Add(Me.btnKYS_Mei_Kensaku)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtKysId)
        Me.Controls.Add(Me.lblBukken_To)
        Me.Controls.Add(Me.btnBukken_To)
        Me.Controls.Add(Me.txtBukken_To)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblBukken_From)
        Me.Controls.Add(Me.btnBukken_From)
        Me.Controls.Add(Me.txtBukken_From)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmNyukinJokyo"
        Me.Text = "入金状況表"
        CType(Me.dgvNyukinJokyoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBukken_From As TextBox
    Friend WithEvents btnBukken_From As Button
    Friend WithEvents lblBukken_From As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtBukken_To As TextBox
    Friend WithEvents btnBukken_To As Button
    Friend WithEvents lblBukken_To As Label
    Friend WithEvents txtKysId As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents btnKYS_Mei_Kensaku As Button
    Friend WithEvents lblKysMei As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtNyukinHi As NullableDateTimePicker2
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents dgvNyukinJokyoList As DataGridView
    Friend WithEvents ColumnKBN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents RoundLabel1 As RoundLabel
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents RoundLabel2 As RoundLabel
    Friend WithEvents RoundLabel3 As RoundLabel
    Friend WithEvents btn6MosBefore As Button
    Friend WithEvents btn6MosLater As Button
    Friend WithEvents lblOwnerID As Label
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_01 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_02 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_03 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_04 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_05 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_06 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_07 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_08 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_09 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_10 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_11 As DataGridViewTextBoxColumn
    Friend WithEvents colMonth_12 As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
End Class
