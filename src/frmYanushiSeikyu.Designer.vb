<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmYanushiSeikyu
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
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnHakko = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSEIKYU_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.txtSEIKYU_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.grpSEIKYU_KBN = New System.Windows.Forms.GroupBox()
        Me.optGYOSHA = New System.Windows.Forms.RadioButton()
        Me.optYANUSHI = New System.Windows.Forms.RadioButton()
        Me.optALL = New System.Windows.Forms.RadioButton()
        Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
        Me.btnSeikyu = New System.Windows.Forms.Button()
        Me.lblSeikyu = New System.Windows.Forms.Label()
        Me.cmbSEIKYUSHO_HAKKO_FLG = New System.Windows.Forms.ComboBox()
        Me.cmbNYUKIN_FLG = New System.Windows.Forms.ComboBox()
        Me.dgvSeikyuList = New System.Windows.Forms.DataGridView()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.btnKaijo = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSEIKYU_MONTH_TO = New REMS.NullableDateTimePicker2()
        Me.txtSEIKYU_MONTH_FROM = New REMS.NullableDateTimePicker2()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSeikyu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.colCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSEIKYU_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSHO_HAKKO_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_SEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.grpSEIKYU_KBN.SuspendLayout()
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(1100, 605)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 16
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(974, 605)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 15
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(848, 605)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 14
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(974, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 11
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
        Me.btnClear.Location = New System.Drawing.Point(848, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 10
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
        Me.btnSearch.Location = New System.Drawing.Point(722, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 9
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
        Me.btnEnd.Location = New System.Drawing.Point(1100, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnHakko
        '
        Me.btnHakko.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnHakko.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnHakko.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnHakko.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnHakko.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnHakko.Location = New System.Drawing.Point(722, 605)
        Me.btnHakko.Name = "btnHakko"
        Me.btnHakko.Size = New System.Drawing.Size(105, 35)
        Me.btnHakko.TabIndex = 13
        Me.btnHakko.Text = "請求書発行"
        Me.btnHakko.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnHakko.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(550, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "請求締日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 27)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "請求区分"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(63, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "請求先ID"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 28)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "請求書発行フラグ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(550, 163)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(74, 28)
        Me.Label5.TabIndex = 8
        Me.Label5.Text = "入金フラグ"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYU_DATE_FROM
        '
        Me.txtSEIKYU_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_DATE_FROM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_DATE_FROM.Location = New System.Drawing.Point(694, 64)
        Me.txtSEIKYU_DATE_FROM.Name = "txtSEIKYU_DATE_FROM"
        Me.txtSEIKYU_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_DATE_FROM.TabIndex = 2
        Me.txtSEIKYU_DATE_FROM.Value = Nothing
        '
        'txtSEIKYU_DATE_TO
        '
        Me.txtSEIKYU_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_DATE_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_DATE_TO.Location = New System.Drawing.Point(866, 64)
        Me.txtSEIKYU_DATE_TO.Name = "txtSEIKYU_DATE_TO"
        Me.txtSEIKYU_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_DATE_TO.TabIndex = 3
        Me.txtSEIKYU_DATE_TO.Value = Nothing
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(833, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpSEIKYU_KBN
        '
        Me.grpSEIKYU_KBN.Controls.Add(Me.optGYOSHA)
        Me.grpSEIKYU_KBN.Controls.Add(Me.optYANUSHI)
        Me.grpSEIKYU_KBN.Controls.Add(Me.optALL)
        Me.grpSEIKYU_KBN.Location = New System.Drawing.Point(169, 84)
        Me.grpSEIKYU_KBN.Margin = New System.Windows.Forms.Padding(0)
        Me.grpSEIKYU_KBN.Name = "grpSEIKYU_KBN"
        Me.grpSEIKYU_KBN.Padding = New System.Windows.Forms.Padding(0)
        Me.grpSEIKYU_KBN.Size = New System.Drawing.Size(305, 43)
        Me.grpSEIKYU_KBN.TabIndex = 4
        Me.grpSEIKYU_KBN.TabStop = False
        '
        'optGYOSHA
        '
        Me.optGYOSHA.AutoSize = True
        Me.optGYOSHA.Location = New System.Drawing.Point(230, 14)
        Me.optGYOSHA.Name = "optGYOSHA"
        Me.optGYOSHA.Size = New System.Drawing.Size(53, 24)
        Me.optGYOSHA.TabIndex = 2
        Me.optGYOSHA.TabStop = True
        Me.optGYOSHA.Text = "業者"
        Me.optGYOSHA.UseVisualStyleBackColor = True
        '
        'optYANUSHI
        '
        Me.optYANUSHI.AutoSize = True
        Me.optYANUSHI.Location = New System.Drawing.Point(123, 14)
        Me.optYANUSHI.Name = "optYANUSHI"
        Me.optYANUSHI.Size = New System.Drawing.Size(53, 24)
        Me.optYANUSHI.TabIndex = 1
        Me.optYANUSHI.TabStop = True
        Me.optYANUSHI.Text = "家主"
        Me.optYANUSHI.UseVisualStyleBackColor = True
        '
        'optALL
        '
        Me.optALL.AutoSize = True
        Me.optALL.Checked = True
        Me.optALL.Location = New System.Drawing.Point(3, 14)
        Me.optALL.Name = "optALL"
        Me.optALL.Size = New System.Drawing.Size(66, 24)
        Me.optALL.TabIndex = 0
        Me.optALL.TabStop = True
        Me.optALL.Text = "すべて"
        Me.optALL.UseVisualStyleBackColor = True
        '
        'txtSEIKYUSAKI_ID
        '
        Me.txtSEIKYUSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(169, 130)
        Me.txtSEIKYUSAKI_ID.MaxLength = 9
        Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYUSAKI_ID.TabIndex = 5
        Me.txtSEIKYUSAKI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnSeikyu
        '
        Me.btnSeikyu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSeikyu.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyu.Location = New System.Drawing.Point(275, 130)
        Me.btnSeikyu.Name = "btnSeikyu"
        Me.btnSeikyu.Size = New System.Drawing.Size(27, 27)
        Me.btnSeikyu.TabIndex = 6
        Me.btnSeikyu.Text = "🔍"
        Me.btnSeikyu.UseVisualStyleBackColor = True
        '
        'lblSeikyu
        '
        Me.lblSeikyu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu.Location = New System.Drawing.Point(308, 130)
        Me.lblSeikyu.Name = "lblSeikyu"
        Me.lblSeikyu.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu.Size = New System.Drawing.Size(380, 27)
        Me.lblSeikyu.TabIndex = 6
        Me.lblSeikyu.Text = "請求者名"
        Me.lblSeikyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSEIKYUSHO_HAKKO_FLG
        '
        Me.cmbSEIKYUSHO_HAKKO_FLG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSEIKYUSHO_HAKKO_FLG.FormattingEnabled = True
        Me.cmbSEIKYUSHO_HAKKO_FLG.Location = New System.Drawing.Point(169, 163)
        Me.cmbSEIKYUSHO_HAKKO_FLG.Name = "cmbSEIKYUSHO_HAKKO_FLG"
        Me.cmbSEIKYUSHO_HAKKO_FLG.Size = New System.Drawing.Size(133, 28)
        Me.cmbSEIKYUSHO_HAKKO_FLG.TabIndex = 7
        '
        'cmbNYUKIN_FLG
        '
        Me.cmbNYUKIN_FLG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNYUKIN_FLG.FormattingEnabled = True
        Me.cmbNYUKIN_FLG.Location = New System.Drawing.Point(694, 163)
        Me.cmbNYUKIN_FLG.Name = "cmbNYUKIN_FLG"
        Me.cmbNYUKIN_FLG.Size = New System.Drawing.Size(133, 28)
        Me.cmbNYUKIN_FLG.TabIndex = 8
        '
        'dgvSeikyuList
        '
        Me.dgvSeikyuList.AllowUserToAddRows = False
        Me.dgvSeikyuList.AllowUserToDeleteRows = False
        Me.dgvSeikyuList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSeikyuList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle27.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle27.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle27.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle27.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle27.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle27.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle27
        Me.dgvSeikyuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheckBox, Me.colSEIKYU_KBN, Me.colSEIKYUSAKI, Me.colSEIKYU_MONTH, Me.colSEIKYU_DATE, Me.colNYUKIN_ITEM_MEI, Me.colSEIKYU_GAKU, Me.colTAX_GAKU, Me.colSEIKYUSHO_HAKKO_FLG, Me.colNYUKIN_FLG, Me.colOWNER_SEIKYU_ID, Me.colSEIKYUSAKI_ID})
        Me.dgvSeikyuList.EnableHeadersVisualStyles = False
        Me.dgvSeikyuList.Location = New System.Drawing.Point(25, 245)
        Me.dgvSeikyuList.Name = "dgvSeikyuList"
        Me.dgvSeikyuList.ReadOnly = True
        Me.dgvSeikyuList.RowHeadersVisible = False
        Me.dgvSeikyuList.RowHeadersWidth = 51
        Me.dgvSeikyuList.RowTemplate.Height = 25
        Me.dgvSeikyuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuList.Size = New System.Drawing.Size(1180, 341)
        Me.dgvSeikyuList.TabIndex = 100
        Me.dgvSeikyuList.TabStop = False
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(25, 209)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(93, 30)
        Me.btnSentaku.TabIndex = 100
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'btnKaijo
        '
        Me.btnKaijo.Location = New System.Drawing.Point(121, 209)
        Me.btnKaijo.Name = "btnKaijo"
        Me.btnKaijo.Size = New System.Drawing.Size(93, 30)
        Me.btnKaijo.TabIndex = 100
        Me.btnKaijo.TabStop = False
        Me.btnKaijo.Text = "全解除"
        Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnKaijo.UseVisualStyleBackColor = True
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(169, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 76
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(308, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(27, 27)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "～"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSEIKYU_MONTH_TO
        '
        Me.txtSEIKYU_MONTH_TO.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH_TO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_MONTH_TO.Location = New System.Drawing.Point(341, 64)
        Me.txtSEIKYU_MONTH_TO.Name = "txtSEIKYU_MONTH_TO"
        Me.txtSEIKYU_MONTH_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_MONTH_TO.TabIndex = 1
        Me.txtSEIKYU_MONTH_TO.Value = Nothing
        '
        'txtSEIKYU_MONTH_FROM
        '
        Me.txtSEIKYU_MONTH_FROM.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH_FROM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_MONTH_FROM.Location = New System.Drawing.Point(169, 64)
        Me.txtSEIKYU_MONTH_FROM.Name = "txtSEIKYU_MONTH_FROM"
        Me.txtSEIKYU_MONTH_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_MONTH_FROM.TabIndex = 0
        Me.txtSEIKYU_MONTH_FROM.Value = Nothing
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 64)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "家賃月"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(308, 612)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 20)
        Me.Label9.TabIndex = 101
        Me.Label9.Text = "請求額合計"
        '
        'lblSeikyu_Gaku_Gokei
        '
        Me.lblSeikyu_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblSeikyu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_Gaku_Gokei.Location = New System.Drawing.Point(388, 609)
        Me.lblSeikyu_Gaku_Gokei.Name = "lblSeikyu_Gaku_Gokei"
        Me.lblSeikyu_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblSeikyu_Gaku_Gokei.TabIndex = 102
        Me.lblSeikyu_Gaku_Gokei.Text = "100,000,000"
        Me.lblSeikyu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(550, 612)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 20)
        Me.Label11.TabIndex = 103
        Me.Label11.Text = "件数"
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowCount.Location = New System.Drawing.Point(591, 609)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Size = New System.Drawing.Size(80, 27)
        Me.lblRowCount.TabIndex = 104
        Me.lblRowCount.Text = "10,000"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'colCheckBox
        '
        Me.colCheckBox.Frozen = True
        Me.colCheckBox.HeaderText = "＃"
        Me.colCheckBox.MinimumWidth = 6
        Me.colCheckBox.Name = "colCheckBox"
        Me.colCheckBox.ReadOnly = True
        Me.colCheckBox.Width = 30
        '
        'colSEIKYU_KBN
        '
        Me.colSEIKYU_KBN.DataPropertyName = "SEIKYU_KBN"
        Me.colSEIKYU_KBN.Frozen = True
        Me.colSEIKYU_KBN.HeaderText = "請求区分"
        Me.colSEIKYU_KBN.MinimumWidth = 6
        Me.colSEIKYU_KBN.Name = "colSEIKYU_KBN"
        Me.colSEIKYU_KBN.ReadOnly = True
        Me.colSEIKYU_KBN.Width = 86
        '
        'colSEIKYUSAKI
        '
        Me.colSEIKYUSAKI.Frozen = True
        Me.colSEIKYUSAKI.HeaderText = "請求先"
        Me.colSEIKYUSAKI.MinimumWidth = 6
        Me.colSEIKYUSAKI.Name = "colSEIKYUSAKI"
        Me.colSEIKYUSAKI.ReadOnly = True
        Me.colSEIKYUSAKI.Width = 230
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYU_MONTH.Frozen = True
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        '
        'colSEIKYU_DATE
        '
        Me.colSEIKYU_DATE.DataPropertyName = "SEIKYU_DATE"
        Me.colSEIKYU_DATE.Frozen = True
        Me.colSEIKYU_DATE.HeaderText = "請求締日"
        Me.colSEIKYU_DATE.MinimumWidth = 6
        Me.colSEIKYU_DATE.Name = "colSEIKYU_DATE"
        Me.colSEIKYU_DATE.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI
        '
        Me.colNYUKIN_ITEM_MEI.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.Frozen = True
        Me.colNYUKIN_ITEM_MEI.HeaderText = "請求項目"
        Me.colNYUKIN_ITEM_MEI.MinimumWidth = 6
        Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI.Width = 170
        '
        'colSEIKYU_GAKU
        '
        Me.colSEIKYU_GAKU.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle4
        Me.colSEIKYU_GAKU.HeaderText = "請求額"
        Me.colSEIKYU_GAKU.MinimumWidth = 6
        Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
        Me.colSEIKYU_GAKU.ReadOnly = True
        Me.colSEIKYU_GAKU.Width = 110
        '
        'colTAX_GAKU
        '
        Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colTAX_GAKU.HeaderText = "税額"
        Me.colTAX_GAKU.MinimumWidth = 6
        Me.colTAX_GAKU.Name = "colTAX_GAKU"
        Me.colTAX_GAKU.ReadOnly = True
        Me.colTAX_GAKU.Width = 99
        '
        'colSEIKYUSHO_HAKKO_FLG
        '
        Me.colSEIKYUSHO_HAKKO_FLG.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colSEIKYUSHO_HAKKO_FLG.DataPropertyName = "SEIKYUSHO_HAKKO_FLG_MEI"
        Me.colSEIKYUSHO_HAKKO_FLG.HeaderText = "請求書発行フラグ"
        Me.colSEIKYUSHO_HAKKO_FLG.MinimumWidth = 6
        Me.colSEIKYUSHO_HAKKO_FLG.Name = "colSEIKYUSHO_HAKKO_FLG"
        Me.colSEIKYUSHO_HAKKO_FLG.ReadOnly = True
        Me.colSEIKYUSHO_HAKKO_FLG.Width = 138
        '
        'colNYUKIN_FLG
        '
        Me.colNYUKIN_FLG.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
        Me.colNYUKIN_FLG.DataPropertyName = "NYUKIN_FLG_MEI"
        Me.colNYUKIN_FLG.HeaderText = "入金フラグ"
        Me.colNYUKIN_FLG.MinimumWidth = 6
        Me.colNYUKIN_FLG.Name = "colNYUKIN_FLG"
        Me.colNYUKIN_FLG.ReadOnly = True
        Me.colNYUKIN_FLG.Width = 99
        '
        'colOWNER_SEIKYU_ID
        '
        Me.colOWNER_SEIKYU_ID.DataPropertyName = "OWNER_SEIKYU_ID"
        Me.colOWNER_SEIKYU_ID.HeaderText = "家主請求ID"
        Me.colOWNER_SEIKYU_ID.MinimumWidth = 6
        Me.colOWNER_SEIKYU_ID.Name = "colOWNER_SEIKYU_ID"
        Me.colOWNER_SEIKYU_ID.ReadOnly = True
        Me.colOWNER_SEIKYU_ID.Visible = False
        Me.colOWNER_SEIKYU_ID.Width = 125
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.MinimumWidth = 6
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.ReadOnly = True
        Me.colSEIKYUSAKI_ID.Visible = False
        Me.colSEIKYUSAKI_ID.Width = 125
        '
        'frmYanushiSeikyu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1234, 661)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.lblSeikyu_Gaku_Gokei)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSEIKYU_MONTH_TO)
        Me.Controls.Add(Me.txtSEIKYU_MONTH_FROM)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSEIKYU_DATE_TO)
        Me.Controls.Add(Me.txtSEIKYU_DATE_FROM)
        Me.Controls.Add(Me.btnKaijo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.dgvSeikyuList)
        Me.Controls.Add(Me.cmbNYUKIN_FLG)
        Me.Controls.Add(Me.cmbSEIKYUSHO_HAKKO_FLG)
        Me.Controls.Add(Me.lblSeikyu)
        Me.Controls.Add(Me.btnSeikyu)
        Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
        Me.Controls.Add(Me.grpSEIKYU_KBN)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnHakko)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmYanushiSeikyu"
        Me.Text = "家主請求一覧"
        Me.grpSEIKYU_KBN.ResumeLayout(False)
        Me.grpSEIKYU_KBN.PerformLayout()
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnHakko As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSEIKYU_DATE_FROM As REMS.NullableDateTimePicker2
    Friend WithEvents txtSEIKYU_DATE_TO As REMS.NullableDateTimePicker2
    Friend WithEvents Label6 As Label
    Friend WithEvents grpSEIKYU_KBN As GroupBox
    Friend WithEvents optGYOSHA As RadioButton
    Friend WithEvents optYANUSHI As RadioButton
    Friend WithEvents optALL As RadioButton
    Friend WithEvents txtSEIKYUSAKI_ID As TextBox
    Friend WithEvents btnSeikyu As Button
    Friend WithEvents lblSeikyu As Label
    Friend WithEvents cmbSEIKYUSHO_HAKKO_FLG As ComboBox
    Friend WithEvents cmbNYUKIN_FLG As ComboBox
    Friend WithEvents dgvSeikyuList As DataGridView
    Friend WithEvents btnSentaku As Button
    Friend WithEvents btnKaijo As Button
    Friend WithEvents lblRow As Label
    Friend WithEvents colCheckBox As DataGridViewCheckBoxColumn
    Friend WithEvents colSEIKYU_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSHO_HAKKO_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_SEIKYU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSEIKYU_MONTH_TO As REMS.NullableDateTimePicker2
    Friend WithEvents txtSEIKYU_MONTH_FROM As REMS.NullableDateTimePicker2
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSeikyu_Gaku_Gokei As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents lblRowCount As Label
End Class
