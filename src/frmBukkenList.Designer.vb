<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBukkenList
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
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As DataGridViewCellStyle = New DataGridViewCellStyle()
        lblOWNER_MEI = New Label()
        lblTANTO_MEI = New Label()
        btnClear = New Button()
        dgvBukkenList = New DataGridView()
        btnUserSearch = New Button()
        btnOwnerSearch = New Button()
        lblBukkenNO = New Label()
        txtBUKKEN_NO = New TextBox()
        lblTantoID = New Label()
        txtTANTO_ID = New TextBox()
        lblBukkenMeiKana = New Label()
        txtBUKKEN_MEI_KANA = New TextBox()
        lblTown = New Label()
        txtOWNER_ID = New TextBox()
        lblBukkenMei = New Label()
        txtBUKKEN_MEI = New TextBox()
        btnEnd = New Button()
        btnSearch = New Button()
        btnCsv = New Button()
        btnUpd = New Button()
        btnIns = New Button()
        lblRow = New Label()
        chkTaisho = New CheckBox()
        colBUKKEN_NO = New DataGridViewTextBoxColumn()
        colBUKKEN_MEI = New DataGridViewTextBoxColumn()
        colBUKKEN_MEI_KANA = New DataGridViewTextBoxColumn()
        colROOM_NO = New DataGridViewTextBoxColumn()
        colOWN_CLASS = New DataGridViewTextBoxColumn()
        colOWNER_MEI = New DataGridViewTextBoxColumn()
        colADDRESS = New DataGridViewTextBoxColumn()
        colBK_CLASS = New DataGridViewTextBoxColumn()
        colRM_CLASS = New DataGridViewTextBoxColumn()
        colOWN_END_DATE = New DataGridViewTextBoxColumn()
        colTANTO_MEI = New DataGridViewTextBoxColumn()
        colBUKKEN_ID = New DataGridViewTextBoxColumn()
        colROOM_ID = New DataGridViewTextBoxColumn()
        colOWNER_ID = New DataGridViewTextBoxColumn()
        colRM_OWNER_ID = New DataGridViewTextBoxColumn()
        colTANTO_ID = New DataGridViewTextBoxColumn()
        colRM_TANTO_ID = New DataGridViewTextBoxColumn()
        colEMPTY_COUNT_L = New DataGridViewTextBoxColumn()
        colEMPTY_COUNT_H = New DataGridViewTextBoxColumn()
        colCANCEL_RATE_L = New DataGridViewTextBoxColumn()
        colCANCEL_RATE_H = New DataGridViewTextBoxColumn()
        colEMPTY_KIKAN_L = New DataGridViewTextBoxColumn()
        colEMPTY_KIKAN_H = New DataGridViewTextBoxColumn()
        colYACHIN_MIKAISHU_L = New DataGridViewTextBoxColumn()
        colYACHIN_MIKAISHU_H = New DataGridViewTextBoxColumn()
        CType(dgvBukkenList, ComponentModel.ISupportInitialize).BeginInit()
        SuspendLayout()
        ' 
        ' lblOWNER_MEI
        ' 
        lblOWNER_MEI.BorderStyle = BorderStyle.FixedSingle
        lblOWNER_MEI.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblOWNER_MEI.Location = New Point(239, 100)
        lblOWNER_MEI.Name = "lblOWNER_MEI"
        lblOWNER_MEI.Padding = New Padding(1)
        lblOWNER_MEI.Size = New Size(379, 27)
        lblOWNER_MEI.TabIndex = 4
        lblOWNER_MEI.Text = "  "
        lblOWNER_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblTANTO_MEI
        ' 
        lblTANTO_MEI.BorderStyle = BorderStyle.FixedSingle
        lblTANTO_MEI.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblTANTO_MEI.Location = New Point(309, 135)
        lblTANTO_MEI.Name = "lblTANTO_MEI"
        lblTANTO_MEI.Padding = New Padding(1)
        lblTANTO_MEI.Size = New Size(309, 27)
        lblTANTO_MEI.TabIndex = 6
        lblTANTO_MEI.Text = "  "
        lblTANTO_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnClear
        ' 
        btnClear.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnClear.BackColor = Color.LightSeaGreen
        btnClear.BackgroundImageLayout = ImageLayout.Center
        btnClear.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnClear.ForeColor = SystemColors.ButtonHighlight
        btnClear.Location = New Point(879, 12)
        btnClear.Name = "btnClear"
        btnClear.Size = New Size(105, 35)
        btnClear.TabIndex = 8
        btnClear.Text = "クリア"
        btnClear.TextAlign = ContentAlignment.MiddleCenter
        btnClear.UseVisualStyleBackColor = False
        ' 
        ' dgvBukkenList
        ' 
        dgvBukkenList.AllowUserToAddRows = False
        dgvBukkenList.AllowUserToDeleteRows = False
        dgvBukkenList.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        dgvBukkenList.BorderStyle = BorderStyle.None
        dgvBukkenList.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = Color.Lavender
        DataGridViewCellStyle1.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = Color.Black
        DataGridViewCellStyle1.SelectionBackColor = Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = Color.Black
        DataGridViewCellStyle1.WrapMode = DataGridViewTriState.True
        dgvBukkenList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        dgvBukkenList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        dgvBukkenList.Columns.AddRange(New DataGridViewColumn() {colBUKKEN_NO, colBUKKEN_MEI, colBUKKEN_MEI_KANA, colROOM_NO, colOWN_CLASS, colOWNER_MEI, colADDRESS, colBK_CLASS, colRM_CLASS, colOWN_END_DATE, colTANTO_MEI, colBUKKEN_ID, colROOM_ID, colOWNER_ID, colRM_OWNER_ID, colTANTO_ID, colRM_TANTO_ID, colEMPTY_COUNT_L, colEMPTY_COUNT_H, colCANCEL_RATE_L, colCANCEL_RATE_H, colEMPTY_KIKAN_L, colEMPTY_KIKAN_H, colYACHIN_MIKAISHU_L, colYACHIN_MIKAISHU_H})
        dgvBukkenList.EnableHeadersVisualStyles = False
        dgvBukkenList.Location = New Point(20, 175)
        dgvBukkenList.MultiSelect = False
        dgvBukkenList.Name = "dgvBukkenList"
        dgvBukkenList.ReadOnly = True
        dgvBukkenList.RowHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle2.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = SystemColors.Control
        DataGridViewCellStyle2.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = DataGridViewTriState.True
        dgvBukkenList.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        dgvBukkenList.RowHeadersVisible = False
        dgvBukkenList.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing
        dgvBukkenList.RowTemplate.Height = 25
        dgvBukkenList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        dgvBukkenList.ShowCellToolTips = False
        dgvBukkenList.Size = New Size(1225, 430)
        dgvBukkenList.TabIndex = 13
        dgvBukkenList.TabStop = False
        ' 
        ' btnUserSearch
        ' 
        btnUserSearch.FlatStyle = FlatStyle.System
        btnUserSearch.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnUserSearch.Location = New Point(276, 135)
        btnUserSearch.Name = "btnUserSearch"
        btnUserSearch.Size = New Size(27, 27)
        btnUserSearch.TabIndex = 6
        btnUserSearch.Text = "🔍"
        btnUserSearch.TextAlign = ContentAlignment.MiddleCenter
        btnUserSearch.UseVisualStyleBackColor = True
        ' 
        ' btnOwnerSearch
        ' 
        btnOwnerSearch.FlatStyle = FlatStyle.System
        btnOwnerSearch.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnOwnerSearch.Location = New Point(206, 100)
        btnOwnerSearch.Name = "btnOwnerSearch"
        btnOwnerSearch.Size = New Size(27, 27)
        btnOwnerSearch.TabIndex = 4
        btnOwnerSearch.Text = "🔍"
        btnOwnerSearch.TextAlign = ContentAlignment.MiddleCenter
        btnOwnerSearch.UseVisualStyleBackColor = True
        ' 
        ' lblBukkenNO
        ' 
        lblBukkenNO.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblBukkenNO.Location = New Point(20, 62)
        lblBukkenNO.Name = "lblBukkenNO"
        lblBukkenNO.Size = New Size(61, 27)
        lblBukkenNO.TabIndex = 0
        lblBukkenNO.Text = "物件番号"
        lblBukkenNO.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBUKKEN_NO
        ' 
        txtBUKKEN_NO.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        txtBUKKEN_NO.ImeMode = ImeMode.Disable
        txtBUKKEN_NO.Location = New Point(100, 62)
        txtBUKKEN_NO.MaxLength = 9
        txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        txtBUKKEN_NO.Size = New Size(100, 27)
        txtBUKKEN_NO.TabIndex = 0
        txtBUKKEN_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' lblTantoID
        ' 
        lblTantoID.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblTantoID.Location = New Point(20, 135)
        lblTantoID.Name = "lblTantoID"
        lblTantoID.Size = New Size(48, 27)
        lblTantoID.TabIndex = 5
        lblTantoID.Text = "担当者"
        lblTantoID.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtTANTO_ID
        ' 
        txtTANTO_ID.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        txtTANTO_ID.ImeMode = ImeMode.Off
        txtTANTO_ID.Location = New Point(100, 135)
        txtTANTO_ID.MaxLength = 20
        txtTANTO_ID.Name = "txtTANTO_ID"
        txtTANTO_ID.Size = New Size(170, 27)
        txtTANTO_ID.TabIndex = 5
        ' 
        ' lblBukkenMeiKana
        ' 
        lblBukkenMeiKana.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblBukkenMeiKana.Location = New Point(643, 62)
        lblBukkenMeiKana.Name = "lblBukkenMeiKana"
        lblBukkenMeiKana.Size = New Size(74, 27)
        lblBukkenMeiKana.TabIndex = 2
        lblBukkenMeiKana.Text = "物件名カナ"
        lblBukkenMeiKana.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBUKKEN_MEI_KANA
        ' 
        txtBUKKEN_MEI_KANA.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        txtBUKKEN_MEI_KANA.ImeMode = ImeMode.KatakanaHalf
        txtBUKKEN_MEI_KANA.Location = New Point(748, 62)
        txtBUKKEN_MEI_KANA.MaxLength = 100
        txtBUKKEN_MEI_KANA.Name = "txtBUKKEN_MEI_KANA"
        txtBUKKEN_MEI_KANA.Size = New Size(300, 27)
        txtBUKKEN_MEI_KANA.TabIndex = 2
        ' 
        ' lblTown
        ' 
        lblTown.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblTown.Location = New Point(20, 100)
        lblTown.Name = "lblTown"
        lblTown.Size = New Size(48, 27)
        lblTown.TabIndex = 3
        lblTown.Text = "所有者"
        lblTown.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtOWNER_ID
        ' 
        txtOWNER_ID.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        txtOWNER_ID.ImeMode = ImeMode.Disable
        txtOWNER_ID.Location = New Point(100, 100)
        txtOWNER_ID.MaxLength = 9
        txtOWNER_ID.Name = "txtOWNER_ID"
        txtOWNER_ID.Size = New Size(100, 27)
        txtOWNER_ID.TabIndex = 3
        txtOWNER_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' lblBukkenMei
        ' 
        lblBukkenMei.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        lblBukkenMei.Location = New Point(235, 62)
        lblBukkenMei.Name = "lblBukkenMei"
        lblBukkenMei.Size = New Size(48, 27)
        lblBukkenMei.TabIndex = 1
        lblBukkenMei.Text = "物件名"
        lblBukkenMei.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtBUKKEN_MEI
        ' 
        txtBUKKEN_MEI.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        txtBUKKEN_MEI.ImeMode = ImeMode.On
        txtBUKKEN_MEI.Location = New Point(318, 62)
        txtBUKKEN_MEI.MaxLength = 100
        txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        txtBUKKEN_MEI.Size = New Size(300, 27)
        txtBUKKEN_MEI.TabIndex = 1
        ' 
        ' btnEnd
        ' 
        btnEnd.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnEnd.BackColor = Color.LightSeaGreen
        btnEnd.BackgroundImageLayout = ImageLayout.Center
        btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnEnd.ForeColor = SystemColors.ButtonHighlight
        btnEnd.Location = New Point(1143, 12)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 10
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.MiddleCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' btnSearch
        ' 
        btnSearch.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnSearch.BackColor = Color.LightSeaGreen
        btnSearch.BackgroundImageLayout = ImageLayout.Center
        btnSearch.FlatAppearance.BorderSize = 0
        btnSearch.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnSearch.ForeColor = SystemColors.ButtonHighlight
        btnSearch.Location = New Point(747, 12)
        btnSearch.Name = "btnSearch"
        btnSearch.Size = New Size(105, 35)
        btnSearch.TabIndex = 7
        btnSearch.Text = "検索"
        btnSearch.TextAlign = ContentAlignment.MiddleCenter
        btnSearch.UseVisualStyleBackColor = False
        ' 
        ' btnCsv
        ' 
        btnCsv.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnCsv.BackColor = Color.LightSeaGreen
        btnCsv.BackgroundImageLayout = ImageLayout.Center
        btnCsv.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnCsv.ForeColor = SystemColors.ButtonHighlight
        btnCsv.Location = New Point(1011, 12)
        btnCsv.Name = "btnCsv"
        btnCsv.Size = New Size(105, 35)
        btnCsv.TabIndex = 9
        btnCsv.Text = "CSV"
        btnCsv.TextAlign = ContentAlignment.MiddleCenter
        btnCsv.UseVisualStyleBackColor = False
        ' 
        ' btnUpd
        ' 
        btnUpd.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnUpd.BackColor = Color.Blue
        btnUpd.BackgroundImageLayout = ImageLayout.Center
        btnUpd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnUpd.ForeColor = SystemColors.ButtonHighlight
        btnUpd.Location = New Point(1143, 624)
        btnUpd.Name = "btnUpd"
        btnUpd.Size = New Size(105, 35)
        btnUpd.TabIndex = 12
        btnUpd.Text = "編集"
        btnUpd.TextAlign = ContentAlignment.MiddleCenter
        btnUpd.UseVisualStyleBackColor = False
        ' 
        ' btnIns
        ' 
        btnIns.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnIns.BackColor = Color.DodgerBlue
        btnIns.BackgroundImageLayout = ImageLayout.Center
        btnIns.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnIns.ForeColor = SystemColors.ButtonHighlight
        btnIns.Location = New Point(1011, 624)
        btnIns.Name = "btnIns"
        btnIns.Size = New Size(105, 35)
        btnIns.TabIndex = 11
        btnIns.Text = "新規登録"
        btnIns.TextAlign = ContentAlignment.MiddleCenter
        btnIns.UseVisualStyleBackColor = False
        ' 
        ' lblRow
        ' 
        lblRow.AutoSize = True
        lblRow.BorderStyle = BorderStyle.FixedSingle
        lblRow.Location = New Point(100, 18)
        lblRow.Name = "lblRow"
        lblRow.Size = New Size(25, 22)
        lblRow.TabIndex = 114
        lblRow.Text = "-1"
        lblRow.Visible = False
        ' 
        ' chkTaisho
        ' 
        chkTaisho.AutoSize = True
        chkTaisho.Font = New Font("メイリオ", 8F, FontStyle.Regular, GraphicsUnit.Point)
        chkTaisho.Location = New Point(643, 141)
        chkTaisho.Name = "chkTaisho"
        chkTaisho.Size = New Size(115, 21)
        chkTaisho.TabIndex = 115
        chkTaisho.Text = "管理外も表示する"
        chkTaisho.UseVisualStyleBackColor = True
        ' 
        ' colBUKKEN_NO
        ' 
        colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        DataGridViewCellStyle3.NullValue = Nothing
        colBUKKEN_NO.DefaultCellStyle = DataGridViewCellStyle3
        colBUKKEN_NO.Frozen = True
        colBUKKEN_NO.HeaderText = "物件番号"
        colBUKKEN_NO.Name = "colBUKKEN_NO"
        colBUKKEN_NO.ReadOnly = True
        colBUKKEN_NO.Resizable = DataGridViewTriState.True
        colBUKKEN_NO.Width = 70
        ' 
        ' colBUKKEN_MEI
        ' 
        colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        colBUKKEN_MEI.Frozen = True
        colBUKKEN_MEI.HeaderText = "物件名"
        colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        colBUKKEN_MEI.ReadOnly = True
        colBUKKEN_MEI.Width = 200
        ' 
        ' colBUKKEN_MEI_KANA
        ' 
        colBUKKEN_MEI_KANA.DataPropertyName = "BUKKEN_MEI_KANA"
        colBUKKEN_MEI_KANA.Frozen = True
        colBUKKEN_MEI_KANA.HeaderText = "物件カナ"
        colBUKKEN_MEI_KANA.Name = "colBUKKEN_MEI_KANA"
        colBUKKEN_MEI_KANA.ReadOnly = True
        colBUKKEN_MEI_KANA.Width = 130
        ' 
        ' colROOM_NO
        ' 
        colROOM_NO.DataPropertyName = "ROOM_NO"
        colROOM_NO.Frozen = True
        colROOM_NO.HeaderText = "部屋番号"
        colROOM_NO.Name = "colROOM_NO"
        colROOM_NO.ReadOnly = True
        colROOM_NO.Width = 70
        ' 
        ' colOWN_CLASS
        ' 
        colOWN_CLASS.DataPropertyName = "OWN_CLASS_MEI"
        colOWN_CLASS.HeaderText = "所有形態"
        colOWN_CLASS.Name = "colOWN_CLASS"
        colOWN_CLASS.ReadOnly = True
        colOWN_CLASS.Width = 80
        ' 
        ' colOWNER_MEI
        ' 
        colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        colOWNER_MEI.HeaderText = "所有者"
        colOWNER_MEI.Name = "colOWNER_MEI"
        colOWNER_MEI.ReadOnly = True
        colOWNER_MEI.Width = 140
        ' 
        ' colADDRESS
        ' 
        colADDRESS.DataPropertyName = "ADDRESS"
        colADDRESS.HeaderText = "住所"
        colADDRESS.Name = "colADDRESS"
        colADDRESS.ReadOnly = True
        colADDRESS.Width = 270
        ' 
        ' colBK_CLASS
        ' 
        colBK_CLASS.DataPropertyName = "BK_CLASS_MEI"
        colBK_CLASS.HeaderText = "物件分類"
        colBK_CLASS.Name = "colBK_CLASS"
        colBK_CLASS.ReadOnly = True
        colBK_CLASS.Width = 80
        ' 
        ' colRM_CLASS
        ' 
        colRM_CLASS.DataPropertyName = "RM_CLASS_MEI"
        colRM_CLASS.HeaderText = "部屋分類"
        colRM_CLASS.Name = "colRM_CLASS"
        colRM_CLASS.ReadOnly = True
        colRM_CLASS.Width = 80
        ' 
        ' colOWN_END_DATE
        ' 
        colOWN_END_DATE.DataPropertyName = "OWN_END_DATE"
        colOWN_END_DATE.HeaderText = "所有終了日"
        colOWN_END_DATE.MaxInputLength = 10
        colOWN_END_DATE.Name = "colOWN_END_DATE"
        colOWN_END_DATE.ReadOnly = True
        colOWN_END_DATE.Width = 90
        ' 
        ' colTANTO_MEI
        ' 
        colTANTO_MEI.DataPropertyName = "TANTO_MEI"
        colTANTO_MEI.HeaderText = "担当者"
        colTANTO_MEI.Name = "colTANTO_MEI"
        colTANTO_MEI.ReadOnly = True
        ' 
        ' colBUKKEN_ID
        ' 
        colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        colBUKKEN_ID.HeaderText = "物件ID"
        colBUKKEN_ID.Name = "colBUKKEN_ID"
        colBUKKEN_ID.ReadOnly = True
        colBUKKEN_ID.Visible = False
        ' 
        ' colROOM_ID
        ' 
        colROOM_ID.DataPropertyName = "ROOM_ID"
        colROOM_ID.HeaderText = "部屋ID"
        colROOM_ID.Name = "colROOM_ID"
        colROOM_ID.ReadOnly = True
        colROOM_ID.Visible = False
        ' 
        ' colOWNER_ID
        ' 
        colOWNER_ID.DataPropertyName = "OWNER_ID"
        colOWNER_ID.HeaderText = "物件家主ID"
        colOWNER_ID.Name = "colOWNER_ID"
        colOWNER_ID.ReadOnly = True
        colOWNER_ID.Visible = False
        ' 
        ' colRM_OWNER_ID
        ' 
        colRM_OWNER_ID.DataPropertyName = "RM_OWNER_ID"
        colRM_OWNER_ID.HeaderText = "部屋家主ID"
        colRM_OWNER_ID.Name = "colRM_OWNER_ID"
        colRM_OWNER_ID.ReadOnly = True
        colRM_OWNER_ID.Visible = False
        ' 
        ' colTANTO_ID
        ' 
        colTANTO_ID.DataPropertyName = "TANTO_ID"
        colTANTO_ID.HeaderText = "物件担当者ID"
        colTANTO_ID.Name = "colTANTO_ID"
        colTANTO_ID.ReadOnly = True
        colTANTO_ID.Visible = False
        ' 
        ' colRM_TANTO_ID
        ' 
        colRM_TANTO_ID.DataPropertyName = "RM_TANTO_ID"
        colRM_TANTO_ID.HeaderText = "部屋担当者ID"
        colRM_TANTO_ID.Name = "colRM_TANTO_ID"
        colRM_TANTO_ID.ReadOnly = True
        colRM_TANTO_ID.Visible = False
        ' 
        ' colEMPTY_COUNT_L
        ' 
        colEMPTY_COUNT_L.DataPropertyName = "EMPTY_COUNT_L"
        DataGridViewCellStyle4.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle4.Format = "N0"
        DataGridViewCellStyle4.NullValue = Nothing
        colEMPTY_COUNT_L.DefaultCellStyle = DataGridViewCellStyle4
        colEMPTY_COUNT_L.HeaderText = "空室数_L"
        colEMPTY_COUNT_L.Name = "colEMPTY_COUNT_L"
        colEMPTY_COUNT_L.ReadOnly = True
        ' 
        ' colEMPTY_COUNT_H
        ' 
        colEMPTY_COUNT_H.DataPropertyName = "EMPTY_COUNT_H"
        DataGridViewCellStyle5.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "N0"
        colEMPTY_COUNT_H.DefaultCellStyle = DataGridViewCellStyle5
        colEMPTY_COUNT_H.HeaderText = "空室数_H"
        colEMPTY_COUNT_H.Name = "colEMPTY_COUNT_H"
        colEMPTY_COUNT_H.ReadOnly = True
        ' 
        ' colCANCEL_RATE_L
        ' 
        colCANCEL_RATE_L.DataPropertyName = "CANCEL_RATE_L"
        DataGridViewCellStyle6.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "N0"
        DataGridViewCellStyle6.NullValue = Nothing
        colCANCEL_RATE_L.DefaultCellStyle = DataGridViewCellStyle6
        colCANCEL_RATE_L.HeaderText = "解約率_L"
        colCANCEL_RATE_L.Name = "colCANCEL_RATE_L"
        colCANCEL_RATE_L.ReadOnly = True
        ' 
        ' colCANCEL_RATE_H
        ' 
        colCANCEL_RATE_H.DataPropertyName = "CANCEL_RATE_H"
        DataGridViewCellStyle7.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "N0"
        colCANCEL_RATE_H.DefaultCellStyle = DataGridViewCellStyle7
        colCANCEL_RATE_H.HeaderText = "解約率_H"
        colCANCEL_RATE_H.Name = "colCANCEL_RATE_H"
        colCANCEL_RATE_H.ReadOnly = True
        ' 
        ' colEMPTY_KIKAN_L
        ' 
        colEMPTY_KIKAN_L.DataPropertyName = "EMPTY_KIKAN_L"
        DataGridViewCellStyle8.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "N0"
        colEMPTY_KIKAN_L.DefaultCellStyle = DataGridViewCellStyle8
        colEMPTY_KIKAN_L.HeaderText = "平均空室期間_L"
        colEMPTY_KIKAN_L.Name = "colEMPTY_KIKAN_L"
        colEMPTY_KIKAN_L.ReadOnly = True
        colEMPTY_KIKAN_L.Width = 110
        ' 
        ' colEMPTY_KIKAN_H
        ' 
        colEMPTY_KIKAN_H.DataPropertyName = "EMPTY_KIKAN_H"
        DataGridViewCellStyle9.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "N0"
        colEMPTY_KIKAN_H.DefaultCellStyle = DataGridViewCellStyle9
        colEMPTY_KIKAN_H.HeaderText = "平均空室期間_H"
        colEMPTY_KIKAN_H.Name = "colEMPTY_KIKAN_H"
        colEMPTY_KIKAN_H.ReadOnly = True
        colEMPTY_KIKAN_H.Width = 110
        ' 
        ' colYACHIN_MIKAISHU_L
        ' 
        colYACHIN_MIKAISHU_L.DataPropertyName = "YACHIN_MIKAISHU_L"
        DataGridViewCellStyle10.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "N0"
        colYACHIN_MIKAISHU_L.DefaultCellStyle = DataGridViewCellStyle10
        colYACHIN_MIKAISHU_L.HeaderText = "未回収家賃_L"
        colYACHIN_MIKAISHU_L.Name = "colYACHIN_MIKAISHU_L"
        colYACHIN_MIKAISHU_L.ReadOnly = True
        ' 
        ' colYACHIN_MIKAISHU_H
        ' 
        colYACHIN_MIKAISHU_H.DataPropertyName = "YACHIN_MIKAISHU_H"
        DataGridViewCellStyle11.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "N0"
        colYACHIN_MIKAISHU_H.DefaultCellStyle = DataGridViewCellStyle11
        colYACHIN_MIKAISHU_H.HeaderText = "未回収家賃_H"
        colYACHIN_MIKAISHU_H.Name = "colYACHIN_MIKAISHU_H"
        colYACHIN_MIKAISHU_H.ReadOnly = True
        ' 
        ' frmBukkenList
        ' 
        AutoScaleDimensions = New SizeF(8F, 20F)
        AutoScaleMode = AutoScaleMode.Font
        ClientSize = New Size(1264, 676)
        Controls.Add(chkTaisho)
        Controls.Add(lblRow)
        Controls.Add(btnUpd)
        Controls.Add(btnIns)
        Controls.Add(btnCsv)
        Controls.Add(lblOWNER_MEI)
        Controls.Add(lblTANTO_MEI)
        Controls.Add(btnClear)
        Controls.Add(dgvBukkenList)
        Controls.Add(btnUserSearch)
        Controls.Add(btnOwnerSearch)
        Controls.Add(lblBukkenNO)
        Controls.Add(txtBUKKEN_NO)
        Controls.Add(lblTantoID)
        Controls.Add(txtTANTO_ID)
        Controls.Add(lblBukkenMeiKana)
        Controls.Add(txtBUKKEN_MEI_KANA)
        Controls.Add(lblTown)
        Controls.Add(txtOWNER_ID)
        Controls.Add(lblBukkenMei)
        Controls.Add(txtBUKKEN_MEI)
        Controls.Add(btnEnd)
        Controls.Add(btnSearch)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(5, 4, 5, 4)
        Name = "frmBukkenList"
        Text = "物件一覧"
        CType(dgvBukkenList, ComponentModel.ISupportInitialize).EndInit()
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents lblOWNER_MEI As Windows.Forms.Label
    Friend WithEvents lblTANTO_MEI As Windows.Forms.Label
    Friend WithEvents btnClear As Windows.Forms.Button
    Friend WithEvents dgvBukkenList As Windows.Forms.DataGridView
    Friend WithEvents btnUserSearch As Windows.Forms.Button
    Friend WithEvents btnOwnerSearch As Windows.Forms.Button
    Friend WithEvents lblBukkenNO As Windows.Forms.Label
    Friend WithEvents txtBUKKEN_NO As Windows.Forms.TextBox
    Friend WithEvents lblTantoID As Windows.Forms.Label
    Friend WithEvents txtTANTO_ID As Windows.Forms.TextBox
    Friend WithEvents lblBukkenMeiKana As Windows.Forms.Label
    Friend WithEvents txtBUKKEN_MEI_KANA As Windows.Forms.TextBox
    Friend WithEvents lblTown As Windows.Forms.Label
    Friend WithEvents txtOWNER_ID As Windows.Forms.TextBox
    Friend WithEvents lblBukkenMei As Windows.Forms.Label
    Friend WithEvents txtBUKKEN_MEI As Windows.Forms.TextBox
    Friend WithEvents btnEnd As Windows.Forms.Button
    Friend WithEvents btnSearch As Windows.Forms.Button
    Friend WithEvents btnCsv As Windows.Forms.Button
    Friend WithEvents btnUpd As Windows.Forms.Button
    Friend WithEvents btnIns As Windows.Forms.Button
    Friend WithEvents lblRow As Windows.Forms.Label
    Friend WithEvents chkTaisho As Windows.Forms.CheckBox
    Friend WithEvents colBUKKEN_NO As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI_KANA As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWN_CLASS As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colADDRESS As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBK_CLASS As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRM_CLASS As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWN_END_DATE As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRM_OWNER_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRM_TANTO_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMPTY_COUNT_L As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMPTY_COUNT_H As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCANCEL_RATE_L As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colCANCEL_RATE_H As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMPTY_KIKAN_L As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colEMPTY_KIKAN_H As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colYACHIN_MIKAISHU_L As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colYACHIN_MIKAISHU_H As Windows.Forms.DataGridViewTextBoxColumn
End Class
