<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeiyaku_kensaku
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvKeiyakuList = New System.Windows.Forms.DataGridView()
        Me.btnUserSearch = New System.Windows.Forms.Button()
        Me.btnKYSSearch = New System.Windows.Forms.Button()
        Me.lblBukkenNO = New System.Windows.Forms.Label()
        Me.lblTantoID = New System.Windows.Forms.Label()
        Me.txtTANTO_ID = New REMS.ucTextBox()
        Me.lblBukkenMeiKana = New System.Windows.Forms.Label()
        Me.lblKysID = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New REMS.ucTextBox()
        Me.lblBukkenMei = New System.Windows.Forms.Label()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblRoomNO = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.txtBUKKEN_MEI = New System.Windows.Forms.TextBox()
        Me.txtBUKKEN_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.lblKeiyakuKikan = New System.Windows.Forms.Label()
        Me.cmbKeiyakuStatus = New System.Windows.Forms.ComboBox()
        Me.lblKeiyakuStatus = New System.Windows.Forms.Label()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.lblTANTO_MEI = New System.Windows.Forms.Label()
        Me.txtKEIYAKU_KIKAN_To = New REMS.NullableDateTimePicker2()
        Me.txtKEIYAKU_KIKAN_From = New REMS.NullableDateTimePicker2()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_KIKAN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKY_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvKeiyakuList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvKeiyakuList
        '
        Me.dgvKeiyakuList.AllowUserToAddRows = False
        Me.dgvKeiyakuList.AllowUserToDeleteRows = False
        Me.dgvKeiyakuList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvKeiyakuList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKeiyakuList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKeiyakuList.ColumnHeadersHeight = 34
        Me.dgvKeiyakuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyakuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_NO, Me.colBUKKEN_MEI, Me.colBUKKEN_MEI_KANA, Me.colROOM_NO, Me.colKEIYAKU_KIKAN, Me.colOWNER_MEI, Me.colTANTO_MEI, Me.colKYS_MEI, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colOWNER_ID, Me.colTANTO_ID, Me.colKYS_ID, Me.colKEIYAKU_ID, Me.colKY_SEQ})
        Me.dgvKeiyakuList.EnableHeadersVisualStyles = False
        Me.dgvKeiyakuList.Location = New System.Drawing.Point(25, 243)
        Me.dgvKeiyakuList.MultiSelect = False
        Me.dgvKeiyakuList.Name = "dgvKeiyakuList"
        Me.dgvKeiyakuList.ReadOnly = True
        Me.dgvKeiyakuList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvKeiyakuList.RowHeadersVisible = False
        Me.dgvKeiyakuList.RowHeadersWidth = 62
        Me.dgvKeiyakuList.RowTemplate.Height = 25
        Me.dgvKeiyakuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakuList.ShowCellToolTips = False
        Me.dgvKeiyakuList.Size = New System.Drawing.Size(1148, 306)
        Me.dgvKeiyakuList.TabIndex = 25
        Me.dgvKeiyakuList.TabStop = False
        '
        'btnUserSearch
        '
        Me.btnUserSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUserSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUserSearch.Location = New System.Drawing.Point(909, 163)
        Me.btnUserSearch.Name = "btnUserSearch"
        Me.btnUserSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnUserSearch.TabIndex = 9
        Me.btnUserSearch.Text = "🔍"
        Me.btnUserSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUserSearch.UseVisualStyleBackColor = True
        '
        'btnKYSSearch
        '
        Me.btnKYSSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKYSSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKYSSearch.Location = New System.Drawing.Point(235, 196)
        Me.btnKYSSearch.Name = "btnKYSSearch"
        Me.btnKYSSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnKYSSearch.TabIndex = 11
        Me.btnKYSSearch.Text = "🔍"
        Me.btnKYSSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKYSSearch.UseVisualStyleBackColor = True
        '
        'lblBukkenNO
        '
        Me.lblBukkenNO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenNO.Location = New System.Drawing.Point(25, 64)
        Me.lblBukkenNO.Name = "lblBukkenNO"
        Me.lblBukkenNO.Size = New System.Drawing.Size(93, 27)
        Me.lblBukkenNO.TabIndex = 0
        Me.lblBukkenNO.Text = "物件番号"
        Me.lblBukkenNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoID
        '
        Me.lblTantoID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantoID.Location = New System.Drawing.Point(620, 163)
        Me.lblTantoID.Name = "lblTantoID"
        Me.lblTantoID.Size = New System.Drawing.Size(113, 27)
        Me.lblTantoID.TabIndex = 8
        Me.lblTantoID.Text = "契約担当者"
        Me.lblTantoID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_ID
        '
        Me.txtTANTO_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTANTO_ID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTANTO_ID.Location = New System.Drawing.Point(733, 163)
        Me.txtTANTO_ID.MaxLength = 20
        Me.txtTANTO_ID.Name = "txtTANTO_ID"
        Me.txtTANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtTANTO_ID.TabIndex = 8
        Me.txtTANTO_ID.TextValue = Nothing
        '
        'lblBukkenMeiKana
        '
        Me.lblBukkenMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenMeiKana.Location = New System.Drawing.Point(620, 97)
        Me.lblBukkenMeiKana.Name = "lblBukkenMeiKana"
        Me.lblBukkenMeiKana.Size = New System.Drawing.Size(113, 27)
        Me.lblBukkenMeiKana.TabIndex = 2
        Me.lblBukkenMeiKana.Text = "物件名カナ"
        Me.lblBukkenMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKysID
        '
        Me.lblKysID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKysID.Location = New System.Drawing.Point(25, 196)
        Me.lblKysID.Name = "lblKysID"
        Me.lblKysID.Size = New System.Drawing.Size(96, 27)
        Me.lblKysID.TabIndex = 10
        Me.lblKysID.Text = "契約者ID"
        Me.lblKysID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(129, 196)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 10
        Me.txtKYS_ID.TextValue = Nothing
        '
        'lblBukkenMei
        '
        Me.lblBukkenMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenMei.Location = New System.Drawing.Point(25, 97)
        Me.lblBukkenMei.Name = "lblBukkenMei"
        Me.lblBukkenMei.Size = New System.Drawing.Size(73, 27)
        Me.lblBukkenMei.TabIndex = 1
        Me.lblBukkenMei.Text = "物件名"
        Me.lblBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1068, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 15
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
        Me.btnSearch.Location = New System.Drawing.Point(816, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 13
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblRoomNO
        '
        Me.lblRoomNO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblRoomNO.Location = New System.Drawing.Point(25, 130)
        Me.lblRoomNO.Name = "lblRoomNO"
        Me.lblRoomNO.Size = New System.Drawing.Size(93, 27)
        Me.lblRoomNO.TabIndex = 3
        Me.lblRoomNO.Text = "部屋番号"
        Me.lblRoomNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtROOM_NO.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtROOM_NO.Location = New System.Drawing.Point(129, 130)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(166, 27)
        Me.txtROOM_NO.TabIndex = 3
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(129, 64)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 0
        '
        'txtBUKKEN_MEI
        '
        Me.txtBUKKEN_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBUKKEN_MEI.Location = New System.Drawing.Point(129, 97)
        Me.txtBUKKEN_MEI.MaxLength = 100
        Me.txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        Me.txtBUKKEN_MEI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBUKKEN_MEI.Size = New System.Drawing.Size(468, 27)
        Me.txtBUKKEN_MEI.TabIndex = 1
        '
        'txtBUKKEN_MEI_KANA
        '
        Me.txtBUKKEN_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBUKKEN_MEI_KANA.Location = New System.Drawing.Point(733, 97)
        Me.txtBUKKEN_MEI_KANA.MaxLength = 100
        Me.txtBUKKEN_MEI_KANA.Name = "txtBUKKEN_MEI_KANA"
        Me.txtBUKKEN_MEI_KANA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtBUKKEN_MEI_KANA.Size = New System.Drawing.Size(440, 27)
        Me.txtBUKKEN_MEI_KANA.TabIndex = 2
        '
        'Label34
        '
        Me.Label34.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label34.Location = New System.Drawing.Point(268, 163)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(27, 27)
        Me.Label34.TabIndex = 7
        Me.Label34.Text = "~"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKeiyakuKikan
        '
        Me.lblKeiyakuKikan.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKeiyakuKikan.Location = New System.Drawing.Point(25, 163)
        Me.lblKeiyakuKikan.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKeiyakuKikan.Name = "lblKeiyakuKikan"
        Me.lblKeiyakuKikan.Size = New System.Drawing.Size(73, 27)
        Me.lblKeiyakuKikan.TabIndex = 6
        Me.lblKeiyakuKikan.Text = "契約期間"
        Me.lblKeiyakuKikan.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKeiyakuStatus
        '
        Me.cmbKeiyakuStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyakuStatus.FormattingEnabled = True
        Me.cmbKeiyakuStatus.Location = New System.Drawing.Point(733, 196)
        Me.cmbKeiyakuStatus.Name = "cmbKeiyakuStatus"
        Me.cmbKeiyakuStatus.Size = New System.Drawing.Size(133, 28)
        Me.cmbKeiyakuStatus.TabIndex = 12
        '
        'lblKeiyakuStatus
        '
        Me.lblKeiyakuStatus.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKeiyakuStatus.Location = New System.Drawing.Point(620, 196)
        Me.lblKeiyakuStatus.Name = "lblKeiyakuStatus"
        Me.lblKeiyakuStatus.Size = New System.Drawing.Size(93, 28)
        Me.lblKeiyakuStatus.TabIndex = 12
        Me.lblKeiyakuStatus.Text = "契約状態"
        Me.lblKeiyakuStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(942, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 14
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKYS_MEI.Location = New System.Drawing.Point(268, 196)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(329, 27)
        Me.lblKYS_MEI.TabIndex = 9
        Me.lblKYS_MEI.Text = "  "
        '
        'lblTANTO_MEI
        '
        Me.lblTANTO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTANTO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTANTO_MEI.Location = New System.Drawing.Point(942, 163)
        Me.lblTANTO_MEI.Name = "lblTANTO_MEI"
        Me.lblTANTO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTANTO_MEI.Size = New System.Drawing.Size(231, 27)
        Me.lblTANTO_MEI.TabIndex = 9
        Me.lblTANTO_MEI.Text = "  "
        '
        'txtKEIYAKU_KIKAN_To
        '
        Me.txtKEIYAKU_KIKAN_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKEIYAKU_KIKAN_To.Location = New System.Drawing.Point(301, 163)
        Me.txtKEIYAKU_KIKAN_To.Name = "txtKEIYAKU_KIKAN_To"
        Me.txtKEIYAKU_KIKAN_To.Size = New System.Drawing.Size(133, 27)
        Me.txtKEIYAKU_KIKAN_To.TabIndex = 7
        Me.txtKEIYAKU_KIKAN_To.Value = Nothing
        '
        'txtKEIYAKU_KIKAN_From
        '
        Me.txtKEIYAKU_KIKAN_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKEIYAKU_KIKAN_From.Location = New System.Drawing.Point(129, 163)
        Me.txtKEIYAKU_KIKAN_From.Name = "txtKEIYAKU_KIKAN_From"
        Me.txtKEIYAKU_KIKAN_From.Size = New System.Drawing.Size(133, 27)
        Me.txtKEIYAKU_KIKAN_From.TabIndex = 6
        Me.txtKEIYAKU_KIKAN_From.Value = Nothing
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(301, 130)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(150, 4)
        Me.lstROOM_NO.TabIndex = 5
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(301, 130)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 4
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(235, 64)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(123, 27)
        Me.lblBUKKEN_ID.TabIndex = 0
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colBUKKEN_NO.DefaultCellStyle = DataGridViewCellStyle3
        Me.colBUKKEN_NO.HeaderText = "物件番号"
        Me.colBUKKEN_NO.MaxInputLength = 9
        Me.colBUKKEN_NO.MinimumWidth = 8
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBUKKEN_NO.Width = 90
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MaxInputLength = 200
        Me.colBUKKEN_MEI.MinimumWidth = 8
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 240
        '
        'colBUKKEN_MEI_KANA
        '
        Me.colBUKKEN_MEI_KANA.DataPropertyName = "BUKKEN_MEI_KANA"
        Me.colBUKKEN_MEI_KANA.HeaderText = "物件名カナ"
        Me.colBUKKEN_MEI_KANA.MaxInputLength = 200
        Me.colBUKKEN_MEI_KANA.MinimumWidth = 8
        Me.colBUKKEN_MEI_KANA.Name = "colBUKKEN_MEI_KANA"
        Me.colBUKKEN_MEI_KANA.ReadOnly = True
        Me.colBUKKEN_MEI_KANA.Width = 140
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 8
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 90
        '
        'colKEIYAKU_KIKAN
        '
        Me.colKEIYAKU_KIKAN.DataPropertyName = "KEIYAKU_KIKAN"
        Me.colKEIYAKU_KIKAN.HeaderText = "契約期間"
        Me.colKEIYAKU_KIKAN.MinimumWidth = 8
        Me.colKEIYAKU_KIKAN.Name = "colKEIYAKU_KIKAN"
        Me.colKEIYAKU_KIKAN.ReadOnly = True
        Me.colKEIYAKU_KIKAN.Width = 210
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "家主名"
        Me.colOWNER_MEI.MinimumWidth = 8
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 120
        '
        'colTANTO_MEI
        '
        Me.colTANTO_MEI.DataPropertyName = "TANTO_MEI"
        Me.colTANTO_MEI.HeaderText = "契約担当者"
        Me.colTANTO_MEI.MinimumWidth = 8
        Me.colTANTO_MEI.Name = "colTANTO_MEI"
        Me.colTANTO_MEI.ReadOnly = True
        Me.colTANTO_MEI.Width = 110
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "契約者"
        Me.colKYS_MEI.MinimumWidth = 8
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 130
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.MinimumWidth = 8
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.ReadOnly = True
        Me.colBUKKEN_ID.Visible = False
        Me.colBUKKEN_ID.Width = 150
        '
        'colROOM_ID
        '
        Me.colROOM_ID.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.MinimumWidth = 8
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.ReadOnly = True
        Me.colROOM_ID.Visible = False
        Me.colROOM_ID.Width = 150
        '
        'colOWNER_ID
        '
        Me.colOWNER_ID.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID.HeaderText = "家主ID"
        Me.colOWNER_ID.MinimumWidth = 8
        Me.colOWNER_ID.Name = "colOWNER_ID"
        Me.colOWNER_ID.ReadOnly = True
        Me.colOWNER_ID.Visible = False
        Me.colOWNER_ID.Width = 150
        '
        'colTANTO_ID
        '
        Me.colTANTO_ID.DataPropertyName = "TANTO_ID"
        Me.colTANTO_ID.HeaderText = "契約担当者ID"
        Me.colTANTO_ID.MinimumWidth = 8
        Me.colTANTO_ID.Name = "colTANTO_ID"
        Me.colTANTO_ID.ReadOnly = True
        Me.colTANTO_ID.Visible = False
        Me.colTANTO_ID.Width = 150
        '
        'colKYS_ID
        '
        Me.colKYS_ID.DataPropertyName = "KYS_ID"
        Me.colKYS_ID.HeaderText = "契約者ID"
        Me.colKYS_ID.MinimumWidth = 8
        Me.colKYS_ID.Name = "colKYS_ID"
        Me.colKYS_ID.ReadOnly = True
        Me.colKYS_ID.Visible = False
        Me.colKYS_ID.Width = 150
        '
        'colKEIYAKU_ID
        '
        Me.colKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID.HeaderText = "契約ID"
        Me.colKEIYAKU_ID.MinimumWidth = 8
        Me.colKEIYAKU_ID.Name = "colKEIYAKU_ID"
        Me.colKEIYAKU_ID.ReadOnly = True
        Me.colKEIYAKU_ID.Visible = False
        Me.colKEIYAKU_ID.Width = 150
        '
        'colKY_SEQ
        '
        Me.colKY_SEQ.DataPropertyName = "KY_SEQ"
        Me.colKY_SEQ.HeaderText = "契約連番"
        Me.colKY_SEQ.Name = "colKY_SEQ"
        Me.colKY_SEQ.ReadOnly = True
        Me.colKY_SEQ.Visible = False
        '
        'frmKeiyaku_kensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1214, 561)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.txtKEIYAKU_KIKAN_To)
        Me.Controls.Add(Me.txtKEIYAKU_KIKAN_From)
        Me.Controls.Add(Me.lblTANTO_MEI)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.cmbKeiyakuStatus)
        Me.Controls.Add(Me.lblKeiyakuStatus)
        Me.Controls.Add(Me.Label34)
        Me.Controls.Add(Me.lblKeiyakuKikan)
        Me.Controls.Add(Me.txtBUKKEN_MEI_KANA)
        Me.Controls.Add(Me.txtBUKKEN_MEI)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.lblRoomNO)
        Me.Controls.Add(Me.dgvKeiyakuList)
        Me.Controls.Add(Me.btnUserSearch)
        Me.Controls.Add(Me.btnKYSSearch)
        Me.Controls.Add(Me.lblBukkenNO)
        Me.Controls.Add(Me.lblTantoID)
        Me.Controls.Add(Me.txtTANTO_ID)
        Me.Controls.Add(Me.lblBukkenMeiKana)
        Me.Controls.Add(Me.lblKysID)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.lblBukkenMei)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmKeiyaku_kensaku"
        Me.Text = "契約検索"
        CType(Me.dgvKeiyakuList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvKeiyakuList As DataGridView
    Friend WithEvents btnUserSearch As Button
    Friend WithEvents btnKYSSearch As Button
    Friend WithEvents lblBukkenNO As Label
    Friend WithEvents lblTantoID As Label
    Friend WithEvents txtTANTO_ID As ucTextBox
    Friend WithEvents lblBukkenMeiKana As Label
    Friend WithEvents lblKysID As Label
    Friend WithEvents txtKYS_ID As ucTextBox
    Friend WithEvents lblBukkenMei As Label
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblRoomNO As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents txtBUKKEN_MEI As TextBox
    Friend WithEvents txtBUKKEN_MEI_KANA As TextBox
    Friend WithEvents Label34 As Label
    Friend WithEvents lblKeiyakuKikan As Label
    Friend WithEvents cmbKeiyakuStatus As ComboBox
    Friend WithEvents lblKeiyakuStatus As Label
    Friend WithEvents btnClear As Button
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents lblTANTO_MEI As Label
    Friend WithEvents txtKEIYAKU_KIKAN_To As NullableDateTimePicker2
    Friend WithEvents txtKEIYAKU_KIKAN_From As NullableDateTimePicker2
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_KIKAN As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID As DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKY_SEQ As DataGridViewTextBoxColumn
End Class
