<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAtena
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
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtMONGON = New System.Windows.Forms.TextBox()
        Me.dgvAtena = New System.Windows.Forms.DataGridView()
        Me.colCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colTAISHO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIUSYO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPOST_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddr1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddr2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAddr3 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAISHO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.cmbOUTPUT_TYPE = New System.Windows.Forms.ComboBox()
        Me.btnOutput = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.btnKaijo = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOUTPUT_START = New System.Windows.Forms.TextBox()
        Me.cmbOUTPUT_START = New System.Windows.Forms.ComboBox()
        Me.pnlSearch = New System.Windows.Forms.Panel()
        Me.pnlSEARCH_DATE1 = New System.Windows.Forms.Panel()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtSEARCH_DATE1_TO = New NullableDateTimePicker2()
        Me.txtSEARCH_DATE1_FROM = New NullableDateTimePicker2()
        Me.txtBUKKEN_MEI = New System.Windows.Forms.TextBox()
        Me.txtSEARCH_NAME = New System.Windows.Forms.TextBox()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.btnBukkenkensaku = New System.Windows.Forms.Button()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnKbnSearch = New System.Windows.Forms.Button()
        Me.lblSEARCH_NAME = New System.Windows.Forms.Label()
        Me.txtSEARCH_ID = New System.Windows.Forms.TextBox()
        Me.lblSEARCH_ID = New System.Windows.Forms.Label()
        Me.lblSEARCH_DATE2 = New System.Windows.Forms.Label()
        Me.lblSEARCH_DATE1 = New System.Windows.Forms.Label()
        Me.cmbSearchKbn = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblBUKKEN_NO = New System.Windows.Forms.Label()
        Me.grpKBN = New System.Windows.Forms.GroupBox()
        Me.optYANUSHI = New System.Windows.Forms.RadioButton()
        Me.optKYS = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.pnlSetting = New System.Windows.Forms.Panel()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlSEARCH_DATE2 = New System.Windows.Forms.Panel()
        Me.txtSEARCH_DATE2_FROM = New NullableDateTimePicker2()
        Me.txtSEARCH_DATE2_TO = New NullableDateTimePicker2()
        Me.Label12 = New System.Windows.Forms.Label()
        CType(Me.dgvAtena, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSearch.SuspendLayout()
        Me.pnlSEARCH_DATE1.SuspendLayout()
        Me.grpKBN.SuspendLayout()
        Me.pnlSetting.SuspendLayout()
        Me.pnlSEARCH_DATE2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(16, 30)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(74, 28)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "出力タイプ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(16, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "表示文言"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMONGON
        '
        Me.txtMONGON.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtMONGON.Location = New System.Drawing.Point(121, 65)
        Me.txtMONGON.MaxLength = 100
        Me.txtMONGON.Name = "txtMONGON"
        Me.txtMONGON.Size = New System.Drawing.Size(300, 27)
        Me.txtMONGON.TabIndex = 22
        '
        'dgvAtena
        '
        Me.dgvAtena.AllowUserToAddRows = False
        Me.dgvAtena.AllowUserToDeleteRows = False
        Me.dgvAtena.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvAtena.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvAtena.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvAtena.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAtena.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheckBox, Me.colTAISHO_MEI, Me.colKEIUSYO, Me.colPOST_CD, Me.colAddr1, Me.colAddr2, Me.colAddr3, Me.colBUKKEN_MEI, Me.colTAISHO_ID})
        Me.dgvAtena.EnableHeadersVisualStyles = False
        Me.dgvAtena.Location = New System.Drawing.Point(25, 412)
        Me.dgvAtena.Name = "dgvAtena"
        Me.dgvAtena.ReadOnly = True
        Me.dgvAtena.RowHeadersVisible = False
        Me.dgvAtena.RowHeadersWidth = 62
        Me.dgvAtena.RowTemplate.Height = 25
        Me.dgvAtena.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAtena.Size = New System.Drawing.Size(1037, 203)
        Me.dgvAtena.TabIndex = 52
        Me.dgvAtena.TabStop = False
        '
        'colCheckBox
        '
        Me.colCheckBox.Frozen = True
        Me.colCheckBox.HeaderText = "＃"
        Me.colCheckBox.MinimumWidth = 8
        Me.colCheckBox.Name = "colCheckBox"
        Me.colCheckBox.ReadOnly = True
        Me.colCheckBox.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCheckBox.Width = 34
        '
        'colTAISHO_MEI
        '
        Me.colTAISHO_MEI.DataPropertyName = "TAISHO_MEI"
        Me.colTAISHO_MEI.Frozen = True
        Me.colTAISHO_MEI.HeaderText = "氏名"
        Me.colTAISHO_MEI.MinimumWidth = 8
        Me.colTAISHO_MEI.Name = "colTAISHO_MEI"
        Me.colTAISHO_MEI.ReadOnly = True
        Me.colTAISHO_MEI.Width = 130
        '
        'colKEIUSYO
        '
        Me.colKEIUSYO.DataPropertyName = "KEISHO"
        Me.colKEIUSYO.HeaderText = "敬称"
        Me.colKEIUSYO.MinimumWidth = 8
        Me.colKEIUSYO.Name = "colKEIUSYO"
        Me.colKEIUSYO.ReadOnly = True
        Me.colKEIUSYO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colKEIUSYO.Width = 70
        '
        'colPOST_CD
        '
        Me.colPOST_CD.DataPropertyName = "POST_CD"
        Me.colPOST_CD.HeaderText = "郵便番号"
        Me.colPOST_CD.MinimumWidth = 8
        Me.colPOST_CD.Name = "colPOST_CD"
        Me.colPOST_CD.ReadOnly = True
        Me.colPOST_CD.Width = 105
        '
        'colAddr1
        '
        Me.colAddr1.DataPropertyName = "ADDR1"
        Me.colAddr1.HeaderText = "住所1"
        Me.colAddr1.MinimumWidth = 8
        Me.colAddr1.Name = "colAddr1"
        Me.colAddr1.ReadOnly = True
        Me.colAddr1.Width = 160
        '
        'colAddr2
        '
        Me.colAddr2.DataPropertyName = "ADDR2"
        Me.colAddr2.HeaderText = "住所2"
        Me.colAddr2.MinimumWidth = 8
        Me.colAddr2.Name = "colAddr2"
        Me.colAddr2.ReadOnly = True
        Me.colAddr2.Width = 160
        '
        'colAddr3
        '
        Me.colAddr3.DataPropertyName = "ADDR3"
        Me.colAddr3.HeaderText = "住所3"
        Me.colAddr3.MinimumWidth = 8
        Me.colAddr3.Name = "colAddr3"
        Me.colAddr3.ReadOnly = True
        Me.colAddr3.Width = 160
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 8
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colTAISHO_ID
        '
        Me.colTAISHO_ID.DataPropertyName = "TAISHO_ID"
        Me.colTAISHO_ID.HeaderText = "対象ID"
        Me.colTAISHO_ID.MinimumWidth = 8
        Me.colTAISHO_ID.Name = "colTAISHO_ID"
        Me.colTAISHO_ID.ReadOnly = True
        Me.colTAISHO_ID.Visible = False
        Me.colTAISHO_ID.Width = 150
        '
        'cmbOUTPUT_TYPE
        '
        Me.cmbOUTPUT_TYPE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOUTPUT_TYPE.FormattingEnabled = True
        Me.cmbOUTPUT_TYPE.Location = New System.Drawing.Point(121, 31)
        Me.cmbOUTPUT_TYPE.Name = "cmbOUTPUT_TYPE"
        Me.cmbOUTPUT_TYPE.Size = New System.Drawing.Size(150, 28)
        Me.cmbOUTPUT_TYPE.TabIndex = 21
        '
        'btnOutput
        '
        Me.btnOutput.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOutput.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnOutput.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnOutput.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnOutput.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnOutput.Location = New System.Drawing.Point(957, 629)
        Me.btnOutput.Name = "btnOutput"
        Me.btnOutput.Size = New System.Drawing.Size(105, 35)
        Me.btnOutput.TabIndex = 12
        Me.btnOutput.Text = "出力"
        Me.btnOutput.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOutput.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(957, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(709, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 11
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(25, 379)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 30
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'btnKaijo
        '
        Me.btnKaijo.Location = New System.Drawing.Point(121, 379)
        Me.btnKaijo.Name = "btnKaijo"
        Me.btnKaijo.Size = New System.Drawing.Size(90, 30)
        Me.btnKaijo.TabIndex = 31
        Me.btnKaijo.TabStop = False
        Me.btnKaijo.Text = "全解除"
        Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKaijo.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(463, 29)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 28)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "印刷開始位置"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOUTPUT_START
        '
        Me.txtOUTPUT_START.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOUTPUT_START.Location = New System.Drawing.Point(717, 29)
        Me.txtOUTPUT_START.MaxLength = 4
        Me.txtOUTPUT_START.Name = "txtOUTPUT_START"
        Me.txtOUTPUT_START.Size = New System.Drawing.Size(150, 27)
        Me.txtOUTPUT_START.TabIndex = 24
        Me.txtOUTPUT_START.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOUTPUT_START.Visible = False
        '
        'cmbOUTPUT_START
        '
        Me.cmbOUTPUT_START.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbOUTPUT_START.FormattingEnabled = True
        Me.cmbOUTPUT_START.Location = New System.Drawing.Point(578, 29)
        Me.cmbOUTPUT_START.Name = "cmbOUTPUT_START"
        Me.cmbOUTPUT_START.Size = New System.Drawing.Size(133, 28)
        Me.cmbOUTPUT_START.TabIndex = 23
        '
        'pnlSearch
        '
        Me.pnlSearch.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSearch.Controls.Add(Me.pnlSEARCH_DATE2)
        Me.pnlSearch.Controls.Add(Me.pnlSEARCH_DATE1)
        Me.pnlSearch.Controls.Add(Me.txtBUKKEN_MEI)
        Me.pnlSearch.Controls.Add(Me.txtSEARCH_NAME)
        Me.pnlSearch.Controls.Add(Me.lblBUKKEN_MEI)
        Me.pnlSearch.Controls.Add(Me.btnBukkenkensaku)
        Me.pnlSearch.Controls.Add(Me.txtBUKKEN_NO)
        Me.pnlSearch.Controls.Add(Me.btnKbnSearch)
        Me.pnlSearch.Controls.Add(Me.lblSEARCH_NAME)
        Me.pnlSearch.Controls.Add(Me.txtSEARCH_ID)
        Me.pnlSearch.Controls.Add(Me.lblSEARCH_ID)
        Me.pnlSearch.Controls.Add(Me.lblSEARCH_DATE2)
        Me.pnlSearch.Controls.Add(Me.lblSEARCH_DATE1)
        Me.pnlSearch.Controls.Add(Me.cmbSearchKbn)
        Me.pnlSearch.Controls.Add(Me.Label11)
        Me.pnlSearch.Controls.Add(Me.lblBUKKEN_NO)
        Me.pnlSearch.Controls.Add(Me.grpKBN)
        Me.pnlSearch.Controls.Add(Me.Label1)
        Me.pnlSearch.Controls.Add(Me.Label10)
        Me.pnlSearch.Location = New System.Drawing.Point(25, 53)
        Me.pnlSearch.Name = "pnlSearch"
        Me.pnlSearch.Size = New System.Drawing.Size(1037, 208)
        Me.pnlSearch.TabIndex = 0
        '
        'pnlSEARCH_DATE1
        '
        Me.pnlSEARCH_DATE1.Controls.Add(Me.Label14)
        Me.pnlSEARCH_DATE1.Controls.Add(Me.txtSEARCH_DATE1_TO)
        Me.pnlSEARCH_DATE1.Controls.Add(Me.txtSEARCH_DATE1_FROM)
        Me.pnlSEARCH_DATE1.Location = New System.Drawing.Point(111, 160)
        Me.pnlSEARCH_DATE1.Name = "pnlSEARCH_DATE1"
        Me.pnlSEARCH_DATE1.Size = New System.Drawing.Size(325, 40)
        Me.pnlSEARCH_DATE1.TabIndex = 91
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(149, 7)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(27, 27)
        Me.Label14.TabIndex = 81
        Me.Label14.Text = "～"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSEARCH_DATE1_TO
        '
        Me.txtSEARCH_DATE1_TO.CustomFormat = "yyyy/MM"
        Me.txtSEARCH_DATE1_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEARCH_DATE1_TO.Location = New System.Drawing.Point(182, 7)
        Me.txtSEARCH_DATE1_TO.Name = "txtSEARCH_DATE1_TO"
        Me.txtSEARCH_DATE1_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSEARCH_DATE1_TO.TabIndex = 80
        Me.txtSEARCH_DATE1_TO.Value = Nothing
        '
        'txtSEARCH_DATE1_FROM
        '
        Me.txtSEARCH_DATE1_FROM.CustomFormat = "yyyy/MM"
        Me.txtSEARCH_DATE1_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEARCH_DATE1_FROM.Location = New System.Drawing.Point(10, 7)
        Me.txtSEARCH_DATE1_FROM.Name = "txtSEARCH_DATE1_FROM"
        Me.txtSEARCH_DATE1_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSEARCH_DATE1_FROM.TabIndex = 79
        Me.txtSEARCH_DATE1_FROM.Value = Nothing
        '
        'txtBUKKEN_MEI
        '
        Me.txtBUKKEN_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtBUKKEN_MEI.Location = New System.Drawing.Point(388, 132)
        Me.txtBUKKEN_MEI.MaxLength = 100
        Me.txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        Me.txtBUKKEN_MEI.Size = New System.Drawing.Size(400, 27)
        Me.txtBUKKEN_MEI.TabIndex = 8
        '
        'txtSEARCH_NAME
        '
        Me.txtSEARCH_NAME.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtSEARCH_NAME.Location = New System.Drawing.Point(388, 98)
        Me.txtSEARCH_NAME.MaxLength = 100
        Me.txtSEARCH_NAME.Name = "txtSEARCH_NAME"
        Me.txtSEARCH_NAME.Size = New System.Drawing.Size(400, 27)
        Me.txtSEARCH_NAME.TabIndex = 5
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(295, 132)
        Me.lblBUKKEN_MEI.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(80, 25)
        Me.lblBUKKEN_MEI.TabIndex = 84
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBukkenkensaku
        '
        Me.btnBukkenkensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukkenkensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukkenkensaku.Location = New System.Drawing.Point(223, 132)
        Me.btnBukkenkensaku.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnBukkenkensaku.Name = "btnBukkenkensaku"
        Me.btnBukkenkensaku.Size = New System.Drawing.Size(25, 25)
        Me.btnBukkenkensaku.TabIndex = 7
        Me.btnBukkenkensaku.Text = "🔍"
        Me.btnBukkenkensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukkenkensaku.UseVisualStyleBackColor = True
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(121, 132)
        Me.txtBUKKEN_NO.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 25)
        Me.txtBUKKEN_NO.TabIndex = 6
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKbnSearch
        '
        Me.btnKbnSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKbnSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKbnSearch.Location = New System.Drawing.Point(223, 100)
        Me.btnKbnSearch.Margin = New System.Windows.Forms.Padding(0)
        Me.btnKbnSearch.Name = "btnKbnSearch"
        Me.btnKbnSearch.Size = New System.Drawing.Size(25, 25)
        Me.btnKbnSearch.TabIndex = 4
        Me.btnKbnSearch.Text = "🔍"
        Me.btnKbnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKbnSearch.UseVisualStyleBackColor = True
        '
        'lblSEARCH_NAME
        '
        Me.lblSEARCH_NAME.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSEARCH_NAME.Location = New System.Drawing.Point(295, 100)
        Me.lblSEARCH_NAME.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSEARCH_NAME.Name = "lblSEARCH_NAME"
        Me.lblSEARCH_NAME.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSEARCH_NAME.Size = New System.Drawing.Size(80, 25)
        Me.lblSEARCH_NAME.TabIndex = 88
        Me.lblSEARCH_NAME.Text = "契約者名"
        Me.lblSEARCH_NAME.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEARCH_ID
        '
        Me.txtSEARCH_ID.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSEARCH_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEARCH_ID.Location = New System.Drawing.Point(121, 100)
        Me.txtSEARCH_ID.Margin = New System.Windows.Forms.Padding(0)
        Me.txtSEARCH_ID.MaxLength = 9
        Me.txtSEARCH_ID.Name = "txtSEARCH_ID"
        Me.txtSEARCH_ID.Size = New System.Drawing.Size(100, 25)
        Me.txtSEARCH_ID.TabIndex = 3
        Me.txtSEARCH_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblSEARCH_ID
        '
        Me.lblSEARCH_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSEARCH_ID.Location = New System.Drawing.Point(22, 100)
        Me.lblSEARCH_ID.Margin = New System.Windows.Forms.Padding(0)
        Me.lblSEARCH_ID.Name = "lblSEARCH_ID"
        Me.lblSEARCH_ID.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSEARCH_ID.Size = New System.Drawing.Size(65, 25)
        Me.lblSEARCH_ID.TabIndex = 86
        Me.lblSEARCH_ID.Text = "契約者"
        Me.lblSEARCH_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSEARCH_DATE2
        '
        Me.lblSEARCH_DATE2.Location = New System.Drawing.Point(531, 168)
        Me.lblSEARCH_DATE2.Name = "lblSEARCH_DATE2"
        Me.lblSEARCH_DATE2.Size = New System.Drawing.Size(61, 27)
        Me.lblSEARCH_DATE2.TabIndex = 77
        Me.lblSEARCH_DATE2.Text = "請求締日"
        Me.lblSEARCH_DATE2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSEARCH_DATE1
        '
        Me.lblSEARCH_DATE1.Location = New System.Drawing.Point(22, 166)
        Me.lblSEARCH_DATE1.Name = "lblSEARCH_DATE1"
        Me.lblSEARCH_DATE1.Size = New System.Drawing.Size(112, 27)
        Me.lblSEARCH_DATE1.TabIndex = 73
        Me.lblSEARCH_DATE1.Text = "家賃月"
        Me.lblSEARCH_DATE1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSearchKbn
        '
        Me.cmbSearchKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSearchKbn.FormattingEnabled = True
        Me.cmbSearchKbn.Location = New System.Drawing.Point(121, 31)
        Me.cmbSearchKbn.Name = "cmbSearchKbn"
        Me.cmbSearchKbn.Size = New System.Drawing.Size(200, 28)
        Me.cmbSearchKbn.TabIndex = 1
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(22, 39)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(61, 20)
        Me.Label11.TabIndex = 71
        Me.Label11.Text = "検索区分"
        '
        'lblBUKKEN_NO
        '
        Me.lblBUKKEN_NO.Location = New System.Drawing.Point(22, 132)
        Me.lblBUKKEN_NO.Name = "lblBUKKEN_NO"
        Me.lblBUKKEN_NO.Size = New System.Drawing.Size(70, 27)
        Me.lblBUKKEN_NO.TabIndex = 64
        Me.lblBUKKEN_NO.Text = "物件番号"
        Me.lblBUKKEN_NO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpKBN
        '
        Me.grpKBN.Controls.Add(Me.optYANUSHI)
        Me.grpKBN.Controls.Add(Me.optKYS)
        Me.grpKBN.Location = New System.Drawing.Point(121, 52)
        Me.grpKBN.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.grpKBN.Name = "grpKBN"
        Me.grpKBN.Size = New System.Drawing.Size(180, 40)
        Me.grpKBN.TabIndex = 2
        Me.grpKBN.TabStop = False
        '
        'optYANUSHI
        '
        Me.optYANUSHI.AutoSize = True
        Me.optYANUSHI.Location = New System.Drawing.Point(123, 13)
        Me.optYANUSHI.Name = "optYANUSHI"
        Me.optYANUSHI.Size = New System.Drawing.Size(53, 24)
        Me.optYANUSHI.TabIndex = 1
        Me.optYANUSHI.TabStop = True
        Me.optYANUSHI.Text = "家主"
        Me.optYANUSHI.UseVisualStyleBackColor = True
        '
        'optKYS
        '
        Me.optKYS.AutoSize = True
        Me.optKYS.Checked = True
        Me.optKYS.Location = New System.Drawing.Point(6, 13)
        Me.optKYS.Name = "optKYS"
        Me.optKYS.Size = New System.Drawing.Size(66, 24)
        Me.optKYS.TabIndex = 0
        Me.optKYS.TabStop = True
        Me.optKYS.Text = "契約者"
        Me.optKYS.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(22, 66)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(35, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label10.Location = New System.Drawing.Point(3, 3)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 20)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "検索条件"
        '
        'pnlSetting
        '
        Me.pnlSetting.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSetting.Controls.Add(Me.Label9)
        Me.pnlSetting.Controls.Add(Me.cmbOUTPUT_START)
        Me.pnlSetting.Controls.Add(Me.cmbOUTPUT_TYPE)
        Me.pnlSetting.Controls.Add(Me.Label4)
        Me.pnlSetting.Controls.Add(Me.Label5)
        Me.pnlSetting.Controls.Add(Me.txtMONGON)
        Me.pnlSetting.Controls.Add(Me.Label3)
        Me.pnlSetting.Controls.Add(Me.txtOUTPUT_START)
        Me.pnlSetting.Location = New System.Drawing.Point(25, 266)
        Me.pnlSetting.Name = "pnlSetting"
        Me.pnlSetting.Size = New System.Drawing.Size(1037, 105)
        Me.pnlSetting.TabIndex = 20
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(3, 3)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 20)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "印刷設定"
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(833, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 53
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'pnlSEARCH_DATE2
        '
        Me.pnlSEARCH_DATE2.Controls.Add(Me.Label12)
        Me.pnlSEARCH_DATE2.Controls.Add(Me.txtSEARCH_DATE2_TO)
        Me.pnlSEARCH_DATE2.Controls.Add(Me.txtSEARCH_DATE2_FROM)
        Me.pnlSEARCH_DATE2.Location = New System.Drawing.Point(616, 160)
        Me.pnlSEARCH_DATE2.Name = "pnlSEARCH_DATE2"
        Me.pnlSEARCH_DATE2.Size = New System.Drawing.Size(325, 40)
        Me.pnlSEARCH_DATE2.TabIndex = 92
        '
        'txtSEARCH_DATE2_FROM
        '
        Me.txtSEARCH_DATE2_FROM.CustomFormat = "yyyy/MM/dd"
        Me.txtSEARCH_DATE2_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEARCH_DATE2_FROM.Location = New System.Drawing.Point(10, 7)
        Me.txtSEARCH_DATE2_FROM.Name = "txtSEARCH_DATE2_FROM"
        Me.txtSEARCH_DATE2_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSEARCH_DATE2_FROM.TabIndex = 83
        Me.txtSEARCH_DATE2_FROM.Value = Nothing
        '
        'txtSEARCH_DATE2_TO
        '
        Me.txtSEARCH_DATE2_TO.CustomFormat = "yyyy/MM/dd"
        Me.txtSEARCH_DATE2_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEARCH_DATE2_TO.Location = New System.Drawing.Point(182, 7)
        Me.txtSEARCH_DATE2_TO.Name = "txtSEARCH_DATE2_TO"
        Me.txtSEARCH_DATE2_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSEARCH_DATE2_TO.TabIndex = 84
        Me.txtSEARCH_DATE2_TO.Value = Nothing
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(149, 7)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(27, 27)
        Me.Label12.TabIndex = 85
        Me.Label12.Text = "～"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAtena
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1084, 676)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnKaijo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnOutput)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.dgvAtena)
        Me.Controls.Add(Me.pnlSetting)
        Me.Controls.Add(Me.pnlSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmAtena"
        Me.Text = "宛名印刷"
        CType(Me.dgvAtena, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSearch.ResumeLayout(False)
        Me.pnlSearch.PerformLayout()
        Me.pnlSEARCH_DATE1.ResumeLayout(False)
        Me.grpKBN.ResumeLayout(False)
        Me.grpKBN.PerformLayout()
        Me.pnlSetting.ResumeLayout(False)
        Me.pnlSetting.PerformLayout()
        Me.pnlSEARCH_DATE2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtMONGON As TextBox
    Friend WithEvents dgvAtena As DataGridView
    Friend WithEvents cmbOUTPUT_TYPE As ComboBox
    Friend WithEvents btnOutput As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnSentaku As Button
    Friend WithEvents btnKaijo As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents txtOUTPUT_START As TextBox
    Friend WithEvents colCheckBox As DataGridViewCheckBoxColumn
    Friend WithEvents colTAISHO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKEIUSYO As DataGridViewTextBoxColumn
    Friend WithEvents colPOST_CD As DataGridViewTextBoxColumn
    Friend WithEvents colAddr1 As DataGridViewTextBoxColumn
    Friend WithEvents colAddr2 As DataGridViewTextBoxColumn
    Friend WithEvents colAddr3 As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTAISHO_ID As DataGridViewTextBoxColumn
    Friend WithEvents cmbOUTPUT_START As ComboBox
    Friend WithEvents pnlSearch As Panel
    Friend WithEvents cmbSearchKbn As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents lblBUKKEN_NO As Label
    Friend WithEvents grpKBN As GroupBox
    Friend WithEvents optYANUSHI As RadioButton
    Friend WithEvents optKYS As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents pnlSetting As Panel
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSEARCH_DATE2 As Label
    Friend WithEvents lblSEARCH_DATE1 As Label
    Friend WithEvents btnBukkenkensaku As Button
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnKbnSearch As Button
    Friend WithEvents lblSEARCH_NAME As Label
    Friend WithEvents txtSEARCH_ID As TextBox
    Friend WithEvents lblSEARCH_ID As Label
    Friend WithEvents txtBUKKEN_MEI As TextBox
    Friend WithEvents txtSEARCH_NAME As TextBox
    Friend WithEvents btnClear As Button
    Friend WithEvents pnlSEARCH_DATE1 As Panel
    Friend WithEvents Label14 As Label
    Friend WithEvents txtSEARCH_DATE1_TO As NullableDateTimePicker2
    Friend WithEvents txtSEARCH_DATE1_FROM As NullableDateTimePicker2
    Friend WithEvents pnlSEARCH_DATE2 As Panel
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSEARCH_DATE2_TO As NullableDateTimePicker2
    Friend WithEvents txtSEARCH_DATE2_FROM As NullableDateTimePicker2
End Class
