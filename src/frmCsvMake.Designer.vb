<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCsvMake
    Inherits System.Windows.Forms.Form

    'Form はコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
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
    Dim DefaultCellStyle62 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.btnSakusei = New System.Windows.Forms.Button()
    Me.btnEnd = New System.Windows.Forms.Button()
    Me.txtFURIKAE_INFO_ID = New System.Windows.Forms.TextBox()
    Me.txtSeikyutsuki = New REMS.NullableDateTimePicker2()
    Me.txtFurikaeIraihi = New REMS.NullableDateTimePicker2()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.btnKoza = New System.Windows.Forms.Button()
    Me.lblFURIKAE_INFO_MEI = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.txtSeikyubi = New REMS.NullableDateTimePicker2()
    Me.btnKaijo = New System.Windows.Forms.Button()
    Me.btnSentaku = New System.Windows.Forms.Button()
    Me.dgvCsvMakeList = New System.Windows.Forms.DataGridView()
    Me.pnlBottom = New System.Windows.Forms.Panel()
    Me.btnSeikyuM = New System.Windows.Forms.Button()
    Me.btnClear = New System.Windows.Forms.Button()
    Me.btnSearch = New System.Windows.Forms.Button()
    Me.lblRow = New System.Windows.Forms.Label()
    Me.btnCsv = New System.Windows.Forms.Button()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.lblYellow = New System.Windows.Forms.Label()
    Me.GroupBox2 = New System.Windows.Forms.GroupBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.lblOrangeRed = New System.Windows.Forms.Label()
    Me.Panel1 = New System.Windows.Forms.Panel()
    Me.colCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUSAKI_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_GAKU_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTARGET_SEIKYU_GAKU_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colFURIKAE_FEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colHIKIOTOSHI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colBANK_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colBRANCH_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colKOUZA_KIND_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colKOUZA_MEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colCUSTOMER_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colFURIKAE_INFO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUM_SELECT = New System.Windows.Forms.DataGridViewTextBoxColumn()
    CType(Me.dgvCsvMakeList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.pnlBottom.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    Me.GroupBox2.SuspendLayout()
    Me.Panel1.SuspendLayout()
    Me.SuspendLayout()
    '
    'btnSakusei
    '
    Me.btnSakusei.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnSakusei.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnSakusei.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnSakusei.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnSakusei.Location = New System.Drawing.Point(453, 8)
    Me.btnSakusei.Margin = New System.Windows.Forms.Padding(2)
    Me.btnSakusei.Name = "btnSakusei"
    Me.btnSakusei.Size = New System.Drawing.Size(105, 35)
    Me.btnSakusei.TabIndex = 0
    Me.btnSakusei.Text = "出力"
    Me.btnSakusei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnSakusei.UseVisualStyleBackColor = False
    '
    'btnEnd
    '
    Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnEnd.Location = New System.Drawing.Point(1130, 11)
    Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
    Me.btnEnd.Name = "btnEnd"
    Me.btnEnd.Size = New System.Drawing.Size(105, 35)
    Me.btnEnd.TabIndex = 6
    Me.btnEnd.Text = "終了"
    Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnEnd.UseVisualStyleBackColor = False
    '
    'txtFURIKAE_INFO_ID
    '
    Me.txtFURIKAE_INFO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtFURIKAE_INFO_ID.Location = New System.Drawing.Point(402, 64)
    Me.txtFURIKAE_INFO_ID.MaxLength = 9
    Me.txtFURIKAE_INFO_ID.Name = "txtFURIKAE_INFO_ID"
    Me.txtFURIKAE_INFO_ID.Size = New System.Drawing.Size(100, 27)
    Me.txtFURIKAE_INFO_ID.TabIndex = 1
    Me.txtFURIKAE_INFO_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'txtSeikyutsuki
    '
    Me.txtSeikyutsuki.CustomFormat = "yyyy/MM"
    Me.txtSeikyutsuki.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyutsuki.Location = New System.Drawing.Point(132, 64)
    Me.txtSeikyutsuki.Name = "txtSeikyutsuki"
    Me.txtSeikyutsuki.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyutsuki.TabIndex = 0
    Me.txtSeikyutsuki.Value = Nothing
    '
    'txtFurikaeIraihi
    '
    Me.txtFurikaeIraihi.CustomFormat = "yyyy/MM/dd"
    Me.txtFurikaeIraihi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtFurikaeIraihi.Location = New System.Drawing.Point(282, 13)
    Me.txtFurikaeIraihi.Name = "txtFurikaeIraihi"
    Me.txtFurikaeIraihi.Size = New System.Drawing.Size(133, 27)
    Me.txtFurikaeIraihi.TabIndex = 7
    Me.txtFurikaeIraihi.Value = Nothing
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(25, 64)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(61, 27)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "請求月"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btnKoza
    '
    Me.btnKoza.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnKoza.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnKoza.Location = New System.Drawing.Point(508, 64)
    Me.btnKoza.Name = "btnKoza"
    Me.btnKoza.Size = New System.Drawing.Size(27, 27)
    Me.btnKoza.TabIndex = 2
    Me.btnKoza.Text = "🔍"
    Me.btnKoza.UseVisualStyleBackColor = True
    '
    'lblFURIKAE_INFO_MEI
    '
    Me.lblFURIKAE_INFO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblFURIKAE_INFO_MEI.Location = New System.Drawing.Point(541, 64)
    Me.lblFURIKAE_INFO_MEI.Name = "lblFURIKAE_INFO_MEI"
    Me.lblFURIKAE_INFO_MEI.Padding = New System.Windows.Forms.Padding(1)
    Me.lblFURIKAE_INFO_MEI.Size = New System.Drawing.Size(400, 27)
    Me.lblFURIKAE_INFO_MEI.TabIndex = 2
    Me.lblFURIKAE_INFO_MEI.Text = "Label2"
    Me.lblFURIKAE_INFO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(295, 64)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(81, 27)
    Me.Label3.TabIndex = 1
    Me.Label3.Text = "口座振替先"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(183, 13)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(80, 27)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "振替依頼日"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(25, 97)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(78, 27)
    Me.Label2.TabIndex = 3
    Me.Label2.Text = "請求締日"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSeikyubi
    '
    Me.txtSeikyubi.CustomFormat = "yyyy/MM/dd"
    Me.txtSeikyubi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyubi.Location = New System.Drawing.Point(132, 97)
    Me.txtSeikyubi.Name = "txtSeikyubi"
    Me.txtSeikyubi.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyubi.TabIndex = 3
    Me.txtSeikyubi.Value = Nothing
    '
    'btnKaijo
    '
    Me.btnKaijo.Location = New System.Drawing.Point(120, 140)
    Me.btnKaijo.Name = "btnKaijo"
    Me.btnKaijo.Size = New System.Drawing.Size(90, 30)
    Me.btnKaijo.TabIndex = 7
    Me.btnKaijo.TabStop = False
    Me.btnKaijo.Text = "全解除"
    Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnKaijo.UseVisualStyleBackColor = True
    '
    'btnSentaku
    '
    Me.btnSentaku.Location = New System.Drawing.Point(25, 140)
    Me.btnSentaku.Name = "btnSentaku"
    Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
    Me.btnSentaku.TabIndex = 6
    Me.btnSentaku.TabStop = False
    Me.btnSentaku.Text = "全選択"
    Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnSentaku.UseVisualStyleBackColor = True
    '
    'dgvCsvMakeList
    '
    Me.dgvCsvMakeList.AllowUserToAddRows = False
    Me.dgvCsvMakeList.AllowUserToDeleteRows = False
    Me.dgvCsvMakeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgvCsvMakeList.BorderStyle = System.Windows.Forms.BorderStyle.None
    DefaultCellStyle62.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DefaultCellStyle62.BackColor = System.Drawing.Color.Lavender
    DefaultCellStyle62.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    DefaultCellStyle62.ForeColor = System.Drawing.SystemColors.WindowText
    DefaultCellStyle62.SelectionBackColor = System.Drawing.Color.Lavender
    DefaultCellStyle62.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DefaultCellStyle62.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvCsvMakeList.ColumnHeadersDefaultCellStyle = DefaultCellStyle62
    Me.dgvCsvMakeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvCsvMakeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheckBox, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSEIKYUSAKI_MEI, Me.colSEIKYU_MONTH, Me.colSEIKYU_GAKU_TOTAL, Me.colTARGET_SEIKYU_GAKU_TOTAL, Me.colFURIKAE_FEE, Me.colHIKIOTOSHI_GAKU, Me.colBANK_CD, Me.colBANK_MEI_KANA, Me.colBRANCH_CD, Me.colBRANCH_MEI_KANA, Me.colKOUZA_KIND, Me.colKOUZA_KIND_MEI, Me.colKOUZA_NO, Me.colKOUZA_MEIGI_KANA, Me.colCUSTOMER_NO, Me.colSEIKYUSAKI_ID, Me.colFURIKAE_INFO_ID, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colSEIKYUM_SELECT})
    Me.dgvCsvMakeList.EnableHeadersVisualStyles = False
    Me.dgvCsvMakeList.Location = New System.Drawing.Point(25, 176)
    Me.dgvCsvMakeList.Name = "dgvCsvMakeList"
    Me.dgvCsvMakeList.ReadOnly = True
    Me.dgvCsvMakeList.RowHeadersVisible = False
    Me.dgvCsvMakeList.RowTemplate.Height = 25
    Me.dgvCsvMakeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvCsvMakeList.Size = New System.Drawing.Size(1210, 390)
    Me.dgvCsvMakeList.TabIndex = 128
    Me.dgvCsvMakeList.TabStop = False
    '
    'pnlBottom
    '
    Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlBottom.Controls.Add(Me.btnSeikyuM)
    Me.pnlBottom.Controls.Add(Me.btnSakusei)
    Me.pnlBottom.Controls.Add(Me.txtFurikaeIraihi)
    Me.pnlBottom.Controls.Add(Me.Label4)
    Me.pnlBottom.Location = New System.Drawing.Point(677, 589)
    Me.pnlBottom.Name = "pnlBottom"
    Me.pnlBottom.Size = New System.Drawing.Size(575, 50)
    Me.pnlBottom.TabIndex = 8
    '
    'btnSeikyuM
    '
    Me.btnSeikyuM.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnSeikyuM.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnSeikyuM.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnSeikyuM.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnSeikyuM.Location = New System.Drawing.Point(39, 8)
    Me.btnSeikyuM.Name = "btnSeikyuM"
    Me.btnSeikyuM.Size = New System.Drawing.Size(105, 35)
    Me.btnSeikyuM.TabIndex = 8
    Me.btnSeikyuM.Text = "請求明細選択"
    Me.btnSeikyuM.UseVisualStyleBackColor = False
    '
    'btnClear
    '
    Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnClear.Location = New System.Drawing.Point(886, 11)
    Me.btnClear.Name = "btnClear"
    Me.btnClear.Size = New System.Drawing.Size(105, 35)
    Me.btnClear.TabIndex = 5
    Me.btnClear.Text = "クリア"
    Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
    Me.btnSearch.Location = New System.Drawing.Point(764, 11)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(105, 35)
    Me.btnSearch.TabIndex = 4
    Me.btnSearch.Text = "検索"
    Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnSearch.UseVisualStyleBackColor = False
    '
    'lblRow
    '
    Me.lblRow.AutoSize = True
    Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblRow.Location = New System.Drawing.Point(182, 18)
    Me.lblRow.Name = "lblRow"
    Me.lblRow.Size = New System.Drawing.Size(25, 22)
    Me.lblRow.TabIndex = 132
    Me.lblRow.Text = "-1"
    Me.lblRow.Visible = False
    '
    'btnCsv
    '
    Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnCsv.Location = New System.Drawing.Point(1008, 11)
    Me.btnCsv.Name = "btnCsv"
    Me.btnCsv.Size = New System.Drawing.Size(105, 35)
    Me.btnCsv.TabIndex = 133
    Me.btnCsv.Text = "CSV"
    Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    Me.btnCsv.UseVisualStyleBackColor = False
    '
    'GroupBox1
    '
    Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.lblYellow)
    Me.GroupBox1.ForeColor = System.Drawing.Color.CornflowerBlue
    Me.GroupBox1.Location = New System.Drawing.Point(24, 9)
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.Size = New System.Drawing.Size(160, 50)
    Me.GroupBox1.TabIndex = 134
    Me.GroupBox1.TabStop = False
    Me.GroupBox1.Text = "請求額の凡例"
    '
    'Label5
    '
    Me.Label5.AutoSize = True
    Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label5.Location = New System.Drawing.Point(53, 20)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(87, 20)
    Me.Label5.TabIndex = 1
    Me.Label5.Text = "対象額と相違"
    '
    'lblYellow
    '
    Me.lblYellow.BackColor = System.Drawing.Color.Yellow
    Me.lblYellow.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblYellow.Location = New System.Drawing.Point(17, 23)
    Me.lblYellow.Name = "lblYellow"
    Me.lblYellow.Size = New System.Drawing.Size(30, 15)
    Me.lblYellow.TabIndex = 0
    '
    'GroupBox2
    '
    Me.GroupBox2.BackColor = System.Drawing.SystemColors.Control
    Me.GroupBox2.Controls.Add(Me.Label6)
    Me.GroupBox2.Controls.Add(Me.lblOrangeRed)
    Me.GroupBox2.ForeColor = System.Drawing.Color.CornflowerBlue
    Me.GroupBox2.Location = New System.Drawing.Point(203, 9)
    Me.GroupBox2.Name = "GroupBox2"
    Me.GroupBox2.Size = New System.Drawing.Size(182, 50)
    Me.GroupBox2.TabIndex = 135
    Me.GroupBox2.TabStop = False
    Me.GroupBox2.Text = "引落金額の凡例"
    '
    'Label6
    '
    Me.Label6.AutoSize = True
    Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
    Me.Label6.Location = New System.Drawing.Point(53, 20)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(113, 20)
    Me.Label6.TabIndex = 1
    Me.Label6.Text = "滞納分請求を含む"
    '
    'lblOrangeRed
    '
    Me.lblOrangeRed.BackColor = System.Drawing.Color.PeachPuff
    Me.lblOrangeRed.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    Me.lblOrangeRed.Location = New System.Drawing.Point(17, 23)
    Me.lblOrangeRed.Name = "lblOrangeRed"
    Me.lblOrangeRed.Size = New System.Drawing.Size(30, 15)
    Me.lblOrangeRed.TabIndex = 0
    '
    'Panel1
    '
    Me.Panel1.BackColor = System.Drawing.SystemColors.Control
    Me.Panel1.Controls.Add(Me.GroupBox2)
    Me.Panel1.Controls.Add(Me.GroupBox1)
    Me.Panel1.Location = New System.Drawing.Point(666, 100)
    Me.Panel1.Name = "Panel1"
    Me.Panel1.Size = New System.Drawing.Size(412, 70)
    Me.Panel1.TabIndex = 136
    '
    'colCheckBox
    '
    Me.colCheckBox.DataPropertyName = "CHECKBOX"
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle1.NullValue = False
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
    Me.colCheckBox.DefaultCellStyle = DataGridViewCellStyle1
    Me.colCheckBox.Frozen = True
    Me.colCheckBox.HeaderText = "#"
    Me.colCheckBox.Name = "colCheckBox"
    Me.colCheckBox.ReadOnly = True
    Me.colCheckBox.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.colCheckBox.Width = 30
    '
    'colBUKKEN_MEI
    '
    Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
    Me.colBUKKEN_MEI.Frozen = True
    Me.colBUKKEN_MEI.HeaderText = "物件名"
    Me.colBUKKEN_MEI.MaxInputLength = 100
    Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
    Me.colBUKKEN_MEI.ReadOnly = True
    Me.colBUKKEN_MEI.Width = 200
    '
    'colROOM_NO
    '
    Me.colROOM_NO.DataPropertyName = "ROOM_NO"
    Me.colROOM_NO.Frozen = True
    Me.colROOM_NO.HeaderText = "部屋番号"
    Me.colROOM_NO.MaxInputLength = 100
    Me.colROOM_NO.Name = "colROOM_NO"
    Me.colROOM_NO.ReadOnly = True
    Me.colROOM_NO.Width = 90
    '
    'colSEIKYUSAKI_MEI
    '
    Me.colSEIKYUSAKI_MEI.DataPropertyName = "SEIKYUSAKI_MEI"
    Me.colSEIKYUSAKI_MEI.Frozen = True
    Me.colSEIKYUSAKI_MEI.HeaderText = "請求先"
    Me.colSEIKYUSAKI_MEI.MaxInputLength = 100
    Me.colSEIKYUSAKI_MEI.Name = "colSEIKYUSAKI_MEI"
    Me.colSEIKYUSAKI_MEI.ReadOnly = True
    Me.colSEIKYUSAKI_MEI.Width = 150
    '
    'colSEIKYU_MONTH
    '
    Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
    Me.colSEIKYU_MONTH.HeaderText = "請求月"
    Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
    Me.colSEIKYU_MONTH.ReadOnly = True
    '
    'colSEIKYU_GAKU_TOTAL
    '
    Me.colSEIKYU_GAKU_TOTAL.DataPropertyName = "SEIKYU_GAKU_TOTAL"
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle2.Format = "#,0"
    DataGridViewCellStyle2.NullValue = Nothing
    Me.colSEIKYU_GAKU_TOTAL.DefaultCellStyle = DataGridViewCellStyle2
    Me.colSEIKYU_GAKU_TOTAL.HeaderText = "対象額"
    Me.colSEIKYU_GAKU_TOTAL.MaxInputLength = 9
    Me.colSEIKYU_GAKU_TOTAL.Name = "colSEIKYU_GAKU_TOTAL"
    Me.colSEIKYU_GAKU_TOTAL.ReadOnly = True
    '
    'colTARGET_SEIKYU_GAKU_TOTAL
    '
    Me.colTARGET_SEIKYU_GAKU_TOTAL.DataPropertyName = "TARGET_SEIKYU_GAKU_TOTAL"
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle3.Format = "#,0"
    Me.colTARGET_SEIKYU_GAKU_TOTAL.DefaultCellStyle = DataGridViewCellStyle3
    Me.colTARGET_SEIKYU_GAKU_TOTAL.HeaderText = "請求額"
    Me.colTARGET_SEIKYU_GAKU_TOTAL.MaxInputLength = 9
    Me.colTARGET_SEIKYU_GAKU_TOTAL.Name = "colTARGET_SEIKYU_GAKU_TOTAL"
    Me.colTARGET_SEIKYU_GAKU_TOTAL.ReadOnly = True
    '
    'colFURIKAE_FEE
    '
    Me.colFURIKAE_FEE.DataPropertyName = "FURIKAE_FEE"
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle4.Format = "#,0"
    Me.colFURIKAE_FEE.DefaultCellStyle = DataGridViewCellStyle4
    Me.colFURIKAE_FEE.HeaderText = "手数料"
    Me.colFURIKAE_FEE.MaxInputLength = 9
    Me.colFURIKAE_FEE.Name = "colFURIKAE_FEE"
    Me.colFURIKAE_FEE.ReadOnly = True
    Me.colFURIKAE_FEE.Width = 80
    '
    'colHIKIOTOSHI_GAKU
    '
    Me.colHIKIOTOSHI_GAKU.DataPropertyName = "HIKIOTOSHI_GAKU"
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle5.Format = "#,0"
    DataGridViewCellStyle5.NullValue = Nothing
    Me.colHIKIOTOSHI_GAKU.DefaultCellStyle = DataGridViewCellStyle5
    Me.colHIKIOTOSHI_GAKU.HeaderText = "引落金額"
    Me.colHIKIOTOSHI_GAKU.MaxInputLength = 9
    Me.colHIKIOTOSHI_GAKU.Name = "colHIKIOTOSHI_GAKU"
    Me.colHIKIOTOSHI_GAKU.ReadOnly = True
    '
    'colBANK_CD
    '
    Me.colBANK_CD.DataPropertyName = "BANK_CD"
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.colBANK_CD.DefaultCellStyle = DataGridViewCellStyle6
    Me.colBANK_CD.HeaderText = "引落銀行番号"
    Me.colBANK_CD.Name = "colBANK_CD"
    Me.colBANK_CD.ReadOnly = True
    Me.colBANK_CD.Width = 115
    '
    'colBANK_MEI_KANA
    '
    Me.colBANK_MEI_KANA.DataPropertyName = "BANK_MEI_KANA"
    Me.colBANK_MEI_KANA.HeaderText = "引落銀行名"
    Me.colBANK_MEI_KANA.MaxInputLength = 100
    Me.colBANK_MEI_KANA.Name = "colBANK_MEI_KANA"
    Me.colBANK_MEI_KANA.ReadOnly = True
    Me.colBANK_MEI_KANA.Width = 138
    '
    'colBRANCH_CD
    '
    Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
    DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    Me.colBRANCH_CD.DefaultCellStyle = DataGridViewCellStyle7
    Me.colBRANCH_CD.HeaderText = "引落支店番号"
    Me.colBRANCH_CD.MaxInputLength = 9
    Me.colBRANCH_CD.Name = "colBRANCH_CD"
    Me.colBRANCH_CD.ReadOnly = True
    Me.colBRANCH_CD.Width = 115
    '
    'colBRANCH_MEI_KANA
    '
    Me.colBRANCH_MEI_KANA.DataPropertyName = "BRANCH_MEI_KANA"
    Me.colBRANCH_MEI_KANA.HeaderText = "引落支店名"
    Me.colBRANCH_MEI_KANA.MaxInputLength = 100
    Me.colBRANCH_MEI_KANA.Name = "colBRANCH_MEI_KANA"
    Me.colBRANCH_MEI_KANA.ReadOnly = True
    Me.colBRANCH_MEI_KANA.Width = 138
    '
    'colKOUZA_KIND
    '
    Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
    Me.colKOUZA_KIND.HeaderText = "口座種別"
    Me.colKOUZA_KIND.MaxInputLength = 9
    Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
    Me.colKOUZA_KIND.ReadOnly = True
    Me.colKOUZA_KIND.Visible = False
    '
    'colKOUZA_KIND_MEI
    '
    Me.colKOUZA_KIND_MEI.DataPropertyName = "KOUZA_KIND_MEI"
    Me.colKOUZA_KIND_MEI.HeaderText = "預金種目"
    Me.colKOUZA_KIND_MEI.MaxInputLength = 100
    Me.colKOUZA_KIND_MEI.Name = "colKOUZA_KIND_MEI"
    Me.colKOUZA_KIND_MEI.ReadOnly = True
    '
    'colKOUZA_NO
    '
    Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
    Me.colKOUZA_NO.HeaderText = "口座番号"
    Me.colKOUZA_NO.MaxInputLength = 100
    Me.colKOUZA_NO.Name = "colKOUZA_NO"
    Me.colKOUZA_NO.ReadOnly = True
    Me.colKOUZA_NO.Width = 138
    '
    'colKOUZA_MEIGI_KANA
    '
    Me.colKOUZA_MEIGI_KANA.DataPropertyName = "KOUZA_MEIGI_KANA"
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle8.NullValue = Nothing
    Me.colKOUZA_MEIGI_KANA.DefaultCellStyle = DataGridViewCellStyle8
    Me.colKOUZA_MEIGI_KANA.HeaderText = "預金者名"
    Me.colKOUZA_MEIGI_KANA.MaxInputLength = 100
    Me.colKOUZA_MEIGI_KANA.Name = "colKOUZA_MEIGI_KANA"
    Me.colKOUZA_MEIGI_KANA.ReadOnly = True
    Me.colKOUZA_MEIGI_KANA.Width = 200
    '
    'colCUSTOMER_NO
    '
    Me.colCUSTOMER_NO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
    Me.colCUSTOMER_NO.DataPropertyName = "CUSTOMER_NO"
    Me.colCUSTOMER_NO.HeaderText = "顧客番号"
    Me.colCUSTOMER_NO.MaxInputLength = 9
    Me.colCUSTOMER_NO.Name = "colCUSTOMER_NO"
    Me.colCUSTOMER_NO.ReadOnly = True
    Me.colCUSTOMER_NO.Width = 86
    '
    'colSEIKYUSAKI_ID
    '
    Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
    Me.colSEIKYUSAKI_ID.MaxInputLength = 9
    Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.ReadOnly = True
    Me.colSEIKYUSAKI_ID.Visible = False
    '
    'colFURIKAE_INFO_ID
    '
    Me.colFURIKAE_INFO_ID.DataPropertyName = "FURIKAE_INFO_ID"
    Me.colFURIKAE_INFO_ID.HeaderText = "口座振替先情報ID"
    Me.colFURIKAE_INFO_ID.MaxInputLength = 9
    Me.colFURIKAE_INFO_ID.Name = "colFURIKAE_INFO_ID"
    Me.colFURIKAE_INFO_ID.ReadOnly = True
    Me.colFURIKAE_INFO_ID.Visible = False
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
    'colSEIKYUM_SELECT
    '
    Me.colSEIKYUM_SELECT.HeaderText = "請求明細選択"
    Me.colSEIKYUM_SELECT.Name = "colSEIKYUM_SELECT"
    Me.colSEIKYUM_SELECT.ReadOnly = True
    Me.colSEIKYUM_SELECT.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.colSEIKYUM_SELECT.Visible = False
    '
    'frmCsvMake
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(1264, 651)
    Me.Controls.Add(Me.Panel1)
    Me.Controls.Add(Me.btnCsv)
    Me.Controls.Add(Me.dgvCsvMakeList)
    Me.Controls.Add(Me.lblRow)
    Me.Controls.Add(Me.btnClear)
    Me.Controls.Add(Me.btnSearch)
    Me.Controls.Add(Me.btnKaijo)
    Me.Controls.Add(Me.btnSentaku)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.txtSeikyubi)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.lblFURIKAE_INFO_MEI)
    Me.Controls.Add(Me.btnKoza)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtSeikyutsuki)
    Me.Controls.Add(Me.txtFURIKAE_INFO_ID)
    Me.Controls.Add(Me.btnEnd)
    Me.Controls.Add(Me.pnlBottom)
    Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
    Me.Name = "frmCsvMake"
    Me.Text = "CSV/全銀協データ出力"
    CType(Me.dgvCsvMakeList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlBottom.ResumeLayout(False)
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.Panel1.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnSakusei As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtFURIKAE_INFO_ID As TextBox
    Friend WithEvents txtSeikyutsuki As NullableDateTimePicker2
    Friend WithEvents txtFurikaeIraihi As NullableDateTimePicker2
    Friend WithEvents Label1 As Label
    Friend WithEvents btnKoza As Button
    Friend WithEvents lblFURIKAE_INFO_MEI As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSeikyubi As NullableDateTimePicker2
    Friend WithEvents btnKaijo As Button
    Friend WithEvents btnSentaku As Button
    Friend WithEvents dgvCsvMakeList As DataGridView
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblRow As Label
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnSeikyuM As Button
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents lblYellow As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents Label6 As Label
    Friend WithEvents lblOrangeRed As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents colCheckBox As DataGridViewCheckBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colTARGET_SEIKYU_GAKU_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_FEE As DataGridViewTextBoxColumn
    Friend WithEvents colHIKIOTOSHI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colCUSTOMER_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUM_SELECT As DataGridViewTextBoxColumn
End Class
