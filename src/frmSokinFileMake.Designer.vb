<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSokinFileMake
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSOKIN_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.txtSOKIN_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.btnKaijo = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.dgvSokinList = New System.Windows.Forms.DataGridView()
        Me.txtFURIKOMI_DATE = New REMS.NullableDateTimePicker2()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnFile = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnStatus = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbFILE_MAKE_FLG = New System.Windows.Forms.ComboBox()
        Me.colCheck = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSOKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFILE_MAKE_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKINSAKI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_FEE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKINSAKI_KOUZA_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYOKIN_KIND = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRCV_KOUZA_MEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSokinList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(986, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 3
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
        Me.btnEnd.Location = New System.Drawing.Point(1112, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(349, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "送金日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSOKIN_DATE_TO
        '
        Me.txtSOKIN_DATE_TO.CustomFormat = ""
        Me.txtSOKIN_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSOKIN_DATE_TO.Location = New System.Drawing.Point(382, 64)
        Me.txtSOKIN_DATE_TO.Name = "txtSOKIN_DATE_TO"
        Me.txtSOKIN_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtSOKIN_DATE_TO.TabIndex = 1
        Me.txtSOKIN_DATE_TO.Value = Nothing
        '
        'txtSOKIN_DATE_FROM
        '
        Me.txtSOKIN_DATE_FROM.CustomFormat = ""
        Me.txtSOKIN_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSOKIN_DATE_FROM.Location = New System.Drawing.Point(210, 64)
        Me.txtSOKIN_DATE_FROM.Name = "txtSOKIN_DATE_FROM"
        Me.txtSOKIN_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtSOKIN_DATE_FROM.TabIndex = 0
        Me.txtSOKIN_DATE_FROM.Value = Nothing
        '
        'btnKaijo
        '
        Me.btnKaijo.Location = New System.Drawing.Point(120, 140)
        Me.btnKaijo.Name = "btnKaijo"
        Me.btnKaijo.Size = New System.Drawing.Size(90, 30)
        Me.btnKaijo.TabIndex = 100
        Me.btnKaijo.TabStop = False
        Me.btnKaijo.Text = "全解除"
        Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKaijo.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(25, 140)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 100
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'dgvSokinList
        '
        Me.dgvSokinList.AllowUserToAddRows = False
        Me.dgvSokinList.AllowUserToDeleteRows = False
        Me.dgvSokinList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSokinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSokinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSokinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheck, Me.colSOKIN_DATE, Me.colFILE_MAKE_FLG, Me.colSOKINSAKI, Me.colSOKIN_GAKU, Me.colFURIKOMI_FEE, Me.colFURIKOMI_GAKU, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colOWNER_ID, Me.colSOKINSAKI_KOUZA_SEQ, Me.colBANK_CD, Me.colBANK_MEI_KANA, Me.colBRANCH_CD, Me.colBRANCH_MEI_KANA, Me.colYOKIN_KIND, Me.colRCV_KOUZA_MEIGI_KANA})
        Me.dgvSokinList.EnableHeadersVisualStyles = False
        Me.dgvSokinList.Location = New System.Drawing.Point(25, 176)
        Me.dgvSokinList.Name = "dgvSokinList"
        Me.dgvSokinList.ReadOnly = True
        Me.dgvSokinList.RowHeadersVisible = False
        Me.dgvSokinList.RowTemplate.Height = 25
        Me.dgvSokinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSokinList.Size = New System.Drawing.Size(1192, 235)
        Me.dgvSokinList.TabIndex = 100
        Me.dgvSokinList.TabStop = False
        '
        'txtFURIKOMI_DATE
        '
        Me.txtFURIKOMI_DATE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtFURIKOMI_DATE.CustomFormat = ""
        Me.txtFURIKOMI_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtFURIKOMI_DATE.Location = New System.Drawing.Point(814, 429)
        Me.txtFURIKOMI_DATE.Name = "txtFURIKOMI_DATE"
        Me.txtFURIKOMI_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtFURIKOMI_DATE.TabIndex = 5
        Me.txtFURIKOMI_DATE.Value = Nothing
        '
        'Label1
        '
        Me.Label1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label1.Location = New System.Drawing.Point(679, 429)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(73, 27)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "振込日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label2.Location = New System.Drawing.Point(983, 429)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(234, 27)
        Me.Label2.TabIndex = 20
        Me.Label2.Text = "※振込日を変更する場合使用ください"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFile
        '
        Me.btnFile.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnFile.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnFile.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnFile.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnFile.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnFile.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnFile.Location = New System.Drawing.Point(1057, 459)
        Me.btnFile.Margin = New System.Windows.Forms.Padding(2)
        Me.btnFile.Name = "btnFile"
        Me.btnFile.Size = New System.Drawing.Size(160, 35)
        Me.btnFile.TabIndex = 6
        Me.btnFile.Text = "ファイル出力"
        Me.btnFile.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnFile.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Label3.Location = New System.Drawing.Point(679, 459)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(373, 35)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "選択した明細の「未送金分」のCSVファイルを作成します"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnStatus
        '
        Me.btnStatus.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnStatus.BackColor = System.Drawing.Color.Crimson
        Me.btnStatus.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnStatus.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnStatus.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnStatus.ImageAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnStatus.Location = New System.Drawing.Point(1057, 510)
        Me.btnStatus.Margin = New System.Windows.Forms.Padding(2)
        Me.btnStatus.Name = "btnStatus"
        Me.btnStatus.Size = New System.Drawing.Size(160, 35)
        Me.btnStatus.TabIndex = 7
        Me.btnStatus.Text = "ファイル出力ステータス変更"
        Me.btnStatus.UseVisualStyleBackColor = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(165, 28)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "ファイル出力ステータス"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbFILE_MAKE_FLG
        '
        Me.cmbFILE_MAKE_FLG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFILE_MAKE_FLG.FormattingEnabled = True
        Me.cmbFILE_MAKE_FLG.Location = New System.Drawing.Point(210, 97)
        Me.cmbFILE_MAKE_FLG.Name = "cmbFILE_MAKE_FLG"
        Me.cmbFILE_MAKE_FLG.Size = New System.Drawing.Size(133, 28)
        Me.cmbFILE_MAKE_FLG.TabIndex = 2
        '
        'colCheck
        '
        Me.colCheck.DataPropertyName = "CHECKBOX"
        Me.colCheck.Frozen = True
        Me.colCheck.HeaderText = "#"
        Me.colCheck.Name = "colCheck"
        Me.colCheck.ReadOnly = True
        Me.colCheck.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colCheck.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colCheck.Width = 30
        '
        'colSOKIN_DATE
        '
        Me.colSOKIN_DATE.DataPropertyName = "SOKIN_DATE"
        Me.colSOKIN_DATE.Frozen = True
        Me.colSOKIN_DATE.HeaderText = "送金日"
        Me.colSOKIN_DATE.Name = "colSOKIN_DATE"
        Me.colSOKIN_DATE.ReadOnly = True
        Me.colSOKIN_DATE.Width = 90
        '
        'colFILE_MAKE_FLG
        '
        Me.colFILE_MAKE_FLG.DataPropertyName = "FILE_MAKE_FLG"
        Me.colFILE_MAKE_FLG.Frozen = True
        Me.colFILE_MAKE_FLG.HeaderText = "ステータス"
        Me.colFILE_MAKE_FLG.Name = "colFILE_MAKE_FLG"
        Me.colFILE_MAKE_FLG.ReadOnly = True
        '
        'colSOKINSAKI
        '
        Me.colSOKINSAKI.DataPropertyName = "SOKINSAKI"
        Me.colSOKINSAKI.Frozen = True
        Me.colSOKINSAKI.HeaderText = "送金先(家主)"
        Me.colSOKINSAKI.Name = "colSOKINSAKI"
        Me.colSOKINSAKI.ReadOnly = True
        Me.colSOKINSAKI.Width = 180
        '
        'colSOKIN_GAKU
        '
        Me.colSOKIN_GAKU.DataPropertyName = "SOKIN_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colSOKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSOKIN_GAKU.HeaderText = "送金額"
        Me.colSOKIN_GAKU.Name = "colSOKIN_GAKU"
        Me.colSOKIN_GAKU.ReadOnly = True
        Me.colSOKIN_GAKU.Width = 90
        '
        'colFURIKOMI_FEE
        '
        Me.colFURIKOMI_FEE.DataPropertyName = "FURIKOMI_FEE"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.BottomRight
        DataGridViewCellStyle3.Format = "#,0"
        Me.colFURIKOMI_FEE.DefaultCellStyle = DataGridViewCellStyle3
        Me.colFURIKOMI_FEE.HeaderText = "振込手数料"
        Me.colFURIKOMI_FEE.Name = "colFURIKOMI_FEE"
        Me.colFURIKOMI_FEE.ReadOnly = True
        '
        'colFURIKOMI_GAKU
        '
        Me.colFURIKOMI_GAKU.DataPropertyName = "FURIKOMI_GAKU"
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "#,0"
        Me.colFURIKOMI_GAKU.DefaultCellStyle = DataGridViewCellStyle4
        Me.colFURIKOMI_GAKU.HeaderText = "振込額"
        Me.colFURIKOMI_GAKU.Name = "colFURIKOMI_GAKU"
        Me.colFURIKOMI_GAKU.ReadOnly = True
        Me.colFURIKOMI_GAKU.Width = 90
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 170
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.Width = 140
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.ReadOnly = True
        Me.colKOUZA_KIND.Width = 90
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.ReadOnly = True
        Me.colKOUZA_NO.Width = 90
        '
        'colOWNER_ID
        '
        Me.colOWNER_ID.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID.HeaderText = "家主ID"
        Me.colOWNER_ID.Name = "colOWNER_ID"
        Me.colOWNER_ID.ReadOnly = True
        Me.colOWNER_ID.Visible = False
        '
        'colSOKINSAKI_KOUZA_SEQ
        '
        Me.colSOKINSAKI_KOUZA_SEQ.DataPropertyName = "SOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.HeaderText = "送金先口座"
        Me.colSOKINSAKI_KOUZA_SEQ.Name = "colSOKINSAKI_KOUZA_SEQ"
        Me.colSOKINSAKI_KOUZA_SEQ.ReadOnly = True
        Me.colSOKINSAKI_KOUZA_SEQ.Visible = False
        '
        'colBANK_CD
        '
        Me.colBANK_CD.DataPropertyName = "BANK_CD"
        Me.colBANK_CD.HeaderText = "金融機関CD"
        Me.colBANK_CD.Name = "colBANK_CD"
        Me.colBANK_CD.ReadOnly = True
        Me.colBANK_CD.Visible = False
        '
        'colBANK_MEI_KANA
        '
        Me.colBANK_MEI_KANA.DataPropertyName = "BANK_MEI_KANA"
        Me.colBANK_MEI_KANA.HeaderText = "金融機関名"
        Me.colBANK_MEI_KANA.Name = "colBANK_MEI_KANA"
        Me.colBANK_MEI_KANA.ReadOnly = True
        Me.colBANK_MEI_KANA.Visible = False
        '
        'colBRANCH_CD
        '
        Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
        Me.colBRANCH_CD.HeaderText = "支店CD"
        Me.colBRANCH_CD.Name = "colBRANCH_CD"
        Me.colBRANCH_CD.ReadOnly = True
        Me.colBRANCH_CD.Visible = False
        '
        'colBRANCH_MEI_KANA
        '
        Me.colBRANCH_MEI_KANA.DataPropertyName = "BRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.HeaderText = "支店名"
        Me.colBRANCH_MEI_KANA.Name = "colBRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.ReadOnly = True
        Me.colBRANCH_MEI_KANA.Visible = False
        '
        'colYOKIN_KIND
        '
        Me.colYOKIN_KIND.DataPropertyName = "YOKIN_KIND"
        Me.colYOKIN_KIND.HeaderText = "預金種目"
        Me.colYOKIN_KIND.Name = "colYOKIN_KIND"
        Me.colYOKIN_KIND.ReadOnly = True
        Me.colYOKIN_KIND.Visible = False
        '
        'colRCV_KOUZA_MEIGI_KANA
        '
        Me.colRCV_KOUZA_MEIGI_KANA.DataPropertyName = "RCV_KOUZA_MEIGI_KANA"
        Me.colRCV_KOUZA_MEIGI_KANA.HeaderText = "受取人名"
        Me.colRCV_KOUZA_MEIGI_KANA.Name = "colRCV_KOUZA_MEIGI_KANA"
        Me.colRCV_KOUZA_MEIGI_KANA.ReadOnly = True
        Me.colRCV_KOUZA_MEIGI_KANA.Visible = False
        '
        'frmSokinFileMake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1239, 561)
        Me.Controls.Add(Me.cmbFILE_MAKE_FLG)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnStatus)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnFile)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFURIKOMI_DATE)
        Me.Controls.Add(Me.dgvSokinList)
        Me.Controls.Add(Me.btnKaijo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSOKIN_DATE_TO)
        Me.Controls.Add(Me.txtSOKIN_DATE_FROM)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmSokinFileMake"
        Me.Text = "送金ファイル出力"
        CType(Me.dgvSokinList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSOKIN_DATE_TO As NullableDateTimePicker2
    Friend WithEvents txtSOKIN_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents btnKaijo As Button
    Friend WithEvents btnSentaku As Button
    Friend WithEvents dgvSokinList As DataGridView
    Friend WithEvents txtFURIKOMI_DATE As NullableDateTimePicker2
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents btnFile As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents btnStatus As Button
    Friend WithEvents colCheck As DataGridViewCheckBoxColumn
    Friend WithEvents colSOKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colFILE_MAKE_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colSOKINSAKI As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_FEE As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSOKINSAKI_KOUZA_SEQ As DataGridViewTextBoxColumn
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbFILE_MAKE_FLG As ComboBox
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colYOKIN_KIND As DataGridViewTextBoxColumn
    Friend WithEvents colRCV_KOUZA_MEIGI_KANA As DataGridViewTextBoxColumn
End Class
