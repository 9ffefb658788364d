Partial Class frmNyukinItemList
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabNormal = New System.Windows.Forms.TabPage()
        Me.dgvNormal = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Normal = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabKeiyaku = New System.Windows.Forms.TabPage()
        Me.dgvKeiyaku = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabUpdate = New System.Windows.Forms.TabPage()
        Me.dgvUpdate = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Update = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabKaiyaku = New System.Windows.Forms.TabPage()
        Me.dgvKaiyaku = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabVariableCost = New System.Windows.Forms.TabPage()
        Me.dgvVariableCost = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabOtherSeikyu = New System.Windows.Forms.TabPage()
        Me.dgvOtherSeikyu = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabPayment = New System.Windows.Forms.TabPage()
        Me.dgvPayment = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Payment = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabDeductCost = New System.Windows.Forms.TabPage()
        Me.dgvDeductCost = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabAssociate = New System.Windows.Forms.TabPage()
        Me.sptAssociate = New System.Windows.Forms.SplitContainer()
        Me.dgvShikikin = New System.Windows.Forms.DataGridView()
        Me.colAssociateNyukinItem_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAssociateKeiyaku_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdate_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReturn_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCancel_S = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblAssociateShikikin = New System.Windows.Forms.Label()
        Me.dgvHoshokin = New System.Windows.Forms.DataGridView()
        Me.colAssociateNyukinItem_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAssociateKeiyaku_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyaku_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUpdate_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colReturn_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCancel_H = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblAssociateHoshokin = New System.Windows.Forms.Label()
        Me.tabCsvOutput = New System.Windows.Forms.TabPage()
        Me.dgvCsv = New System.Windows.Forms.DataGridView()
        Me.colNYUKIN_ITEM_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_MEI_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI_PR_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCLASS_KBN_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSETTEI_KBN_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_KEIYAKU_Csv = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.tabMain.SuspendLayout()
        Me.tabNormal.SuspendLayout()
        CType(Me.dgvNormal, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKeiyaku.SuspendLayout()
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabUpdate.SuspendLayout()
        CType(Me.dgvUpdate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabKaiyaku.SuspendLayout()
        CType(Me.dgvKaiyaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabVariableCost.SuspendLayout()
        CType(Me.dgvVariableCost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabOtherSeikyu.SuspendLayout()
        CType(Me.dgvOtherSeikyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabPayment.SuspendLayout()
        CType(Me.dgvPayment, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabDeductCost.SuspendLayout()
        CType(Me.dgvDeductCost, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabAssociate.SuspendLayout()
        CType(Me.sptAssociate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptAssociate.Panel1.SuspendLayout()
        Me.sptAssociate.Panel2.SuspendLayout()
        Me.sptAssociate.SuspendLayout()
        CType(Me.dgvShikikin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvHoshokin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabCsvOutput.SuspendLayout()
        CType(Me.dgvCsv, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'tabMain
        '
        Me.tabMain.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.tabMain.Controls.Add(Me.tabNormal)
        Me.tabMain.Controls.Add(Me.tabKeiyaku)
        Me.tabMain.Controls.Add(Me.tabUpdate)
        Me.tabMain.Controls.Add(Me.tabKaiyaku)
        Me.tabMain.Controls.Add(Me.tabVariableCost)
        Me.tabMain.Controls.Add(Me.tabOtherSeikyu)
        Me.tabMain.Controls.Add(Me.tabPayment)
        Me.tabMain.Controls.Add(Me.tabDeductCost)
        Me.tabMain.Controls.Add(Me.tabAssociate)
        Me.tabMain.Controls.Add(Me.tabCsvOutput)
        Me.tabMain.Location = New System.Drawing.Point(30, 66)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(889, 540)
        Me.tabMain.TabIndex = 0
        '
        'tabNormal
        '
        Me.tabNormal.Controls.Add(Me.dgvNormal)
        Me.tabNormal.Location = New System.Drawing.Point(4, 29)
        Me.tabNormal.Name = "tabNormal"
        Me.tabNormal.Padding = New System.Windows.Forms.Padding(3)
        Me.tabNormal.Size = New System.Drawing.Size(881, 507)
        Me.tabNormal.TabIndex = 0
        Me.tabNormal.Text = "通常時"
        Me.tabNormal.UseVisualStyleBackColor = True
        '
        'dgvNormal
        '
        Me.dgvNormal.AllowUserToAddRows = False
        Me.dgvNormal.AllowUserToDeleteRows = False
        Me.dgvNormal.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvNormal.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvNormal.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvNormal.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvNormal.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvNormal.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Normal, Me.colNYUKIN_ITEM_MEI_Normal, Me.colCLASS_KBN_MEI_Normal, Me.colNYUKIN_ITEM_MEI_PR_Normal, Me.colCLASS_KBN_Normal, Me.colSETTEI_KBN_Normal, Me.colNYUKIN_ITEM_KEIYAKU_Normal})
        Me.dgvNormal.EnableHeadersVisualStyles = False
        Me.dgvNormal.Location = New System.Drawing.Point(27, 15)
        Me.dgvNormal.MultiSelect = False
        Me.dgvNormal.Name = "dgvNormal"
        Me.dgvNormal.ReadOnly = True
        Me.dgvNormal.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvNormal.RowHeadersVisible = False
        Me.dgvNormal.RowTemplate.Height = 25
        Me.dgvNormal.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvNormal.ShowCellToolTips = False
        Me.dgvNormal.Size = New System.Drawing.Size(826, 474)
        Me.dgvNormal.TabIndex = 5
        Me.dgvNormal.TabStop = False
        '
        'colNYUKIN_ITEM_Normal
        '
        Me.colNYUKIN_ITEM_Normal.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Normal.Frozen = True
        Me.colNYUKIN_ITEM_Normal.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Normal.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Normal.Name = "colNYUKIN_ITEM_Normal"
        Me.colNYUKIN_ITEM_Normal.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Normal
        '
        Me.colNYUKIN_ITEM_MEI_Normal.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Normal.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Normal.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Normal.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Normal.Name = "colNYUKIN_ITEM_MEI_Normal"
        Me.colNYUKIN_ITEM_MEI_Normal.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Normal.Width = 257
        '
        'colCLASS_KBN_MEI_Normal
        '
        Me.colCLASS_KBN_MEI_Normal.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Normal.Frozen = True
        Me.colCLASS_KBN_MEI_Normal.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Normal.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Normal.Name = "colCLASS_KBN_MEI_Normal"
        Me.colCLASS_KBN_MEI_Normal.ReadOnly = True
        Me.colCLASS_KBN_MEI_Normal.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Normal
        '
        Me.colNYUKIN_ITEM_MEI_PR_Normal.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Normal.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Normal.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Normal.Name = "colNYUKIN_ITEM_MEI_PR_Normal"
        Me.colNYUKIN_ITEM_MEI_PR_Normal.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Normal.Width = 240
        '
        'colCLASS_KBN_Normal
        '
        Me.colCLASS_KBN_Normal.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Normal.HeaderText = "分類区分"
        Me.colCLASS_KBN_Normal.MaxInputLength = 3
        Me.colCLASS_KBN_Normal.Name = "colCLASS_KBN_Normal"
        Me.colCLASS_KBN_Normal.ReadOnly = True
        Me.colCLASS_KBN_Normal.Visible = False
        '
        'colSETTEI_KBN_Normal
        '
        Me.colSETTEI_KBN_Normal.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Normal.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Normal.MaxInputLength = 100
        Me.colSETTEI_KBN_Normal.Name = "colSETTEI_KBN_Normal"
        Me.colSETTEI_KBN_Normal.ReadOnly = True
        Me.colSETTEI_KBN_Normal.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Normal
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.Name = "colNYUKIN_ITEM_KEIYAKU_Normal"
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Normal.Visible = False
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.dgvKeiyaku)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 29)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKeiyaku.Size = New System.Drawing.Size(881, 507)
        Me.tabKeiyaku.TabIndex = 1
        Me.tabKeiyaku.Text = "契約時"
        Me.tabKeiyaku.UseVisualStyleBackColor = True
        '
        'dgvKeiyaku
        '
        Me.dgvKeiyaku.AllowUserToAddRows = False
        Me.dgvKeiyaku.AllowUserToDeleteRows = False
        Me.dgvKeiyaku.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKeiyaku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKeiyaku.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvKeiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKeiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Keiyaku, Me.colNYUKIN_ITEM_MEI_Keiyaku, Me.colCLASS_KBN_MEI_Keiyaku, Me.colNYUKIN_ITEM_MEI_PR_Keiyaku, Me.colCLASS_KBN_Keiyaku, Me.colSETTEI_KBN_Keiyaku, Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku})
        Me.dgvKeiyaku.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku.Location = New System.Drawing.Point(27, 15)
        Me.dgvKeiyaku.MultiSelect = False
        Me.dgvKeiyaku.Name = "dgvKeiyaku"
        Me.dgvKeiyaku.ReadOnly = True
        Me.dgvKeiyaku.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvKeiyaku.RowHeadersVisible = False
        Me.dgvKeiyaku.RowTemplate.Height = 25
        Me.dgvKeiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku.ShowCellToolTips = False
        Me.dgvKeiyaku.Size = New System.Drawing.Size(826, 474)
        Me.dgvKeiyaku.TabIndex = 6
        Me.dgvKeiyaku.TabStop = False
        '
        'colNYUKIN_ITEM_Keiyaku
        '
        Me.colNYUKIN_ITEM_Keiyaku.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Keiyaku.Frozen = True
        Me.colNYUKIN_ITEM_Keiyaku.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Keiyaku.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Keiyaku.Name = "colNYUKIN_ITEM_Keiyaku"
        Me.colNYUKIN_ITEM_Keiyaku.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Keiyaku
        '
        Me.colNYUKIN_ITEM_MEI_Keiyaku.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Keiyaku.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Keiyaku.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Keiyaku.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Keiyaku.Name = "colNYUKIN_ITEM_MEI_Keiyaku"
        Me.colNYUKIN_ITEM_MEI_Keiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Keiyaku.Width = 257
        '
        'colCLASS_KBN_MEI_Keiyaku
        '
        Me.colCLASS_KBN_MEI_Keiyaku.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Keiyaku.Frozen = True
        Me.colCLASS_KBN_MEI_Keiyaku.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Keiyaku.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Keiyaku.Name = "colCLASS_KBN_MEI_Keiyaku"
        Me.colCLASS_KBN_MEI_Keiyaku.ReadOnly = True
        Me.colCLASS_KBN_MEI_Keiyaku.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Keiyaku
        '
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.Name = "colNYUKIN_ITEM_MEI_PR_Keiyaku"
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Keiyaku.Width = 240
        '
        'colCLASS_KBN_Keiyaku
        '
        Me.colCLASS_KBN_Keiyaku.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Keiyaku.HeaderText = "分類区分"
        Me.colCLASS_KBN_Keiyaku.MaxInputLength = 3
        Me.colCLASS_KBN_Keiyaku.Name = "colCLASS_KBN_Keiyaku"
        Me.colCLASS_KBN_Keiyaku.ReadOnly = True
        Me.colCLASS_KBN_Keiyaku.Visible = False
        '
        'colSETTEI_KBN_Keiyaku
        '
        Me.colSETTEI_KBN_Keiyaku.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Keiyaku.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Keiyaku.MaxInputLength = 100
        Me.colSETTEI_KBN_Keiyaku.Name = "colSETTEI_KBN_Keiyaku"
        Me.colSETTEI_KBN_Keiyaku.ReadOnly = True
        Me.colSETTEI_KBN_Keiyaku.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Keiyaku
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.Name = "colNYUKIN_ITEM_KEIYAKU_Keiyaku"
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Keiyaku.Visible = False
        '
        'tabUpdate
        '
        Me.tabUpdate.Controls.Add(Me.dgvUpdate)
        Me.tabUpdate.Location = New System.Drawing.Point(4, 29)
        Me.tabUpdate.Name = "tabUpdate"
        Me.tabUpdate.Size = New System.Drawing.Size(881, 507)
        Me.tabUpdate.TabIndex = 2
        Me.tabUpdate.Text = "更新時"
        Me.tabUpdate.UseVisualStyleBackColor = True
        '
        'dgvUpdate
        '
        Me.dgvUpdate.AllowUserToAddRows = False
        Me.dgvUpdate.AllowUserToDeleteRows = False
        Me.dgvUpdate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUpdate.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvUpdate.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvUpdate.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvUpdate.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUpdate.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Update, Me.colNYUKIN_ITEM_MEI_Update, Me.colCLASS_KBN_MEI_Update, Me.colNYUKIN_ITEM_MEI_PR_Update, Me.colCLASS_KBN_Update, Me.colSETTEI_KBN_Update, Me.colNYUKIN_ITEM_KEIYAKU_Update})
        Me.dgvUpdate.EnableHeadersVisualStyles = False
        Me.dgvUpdate.Location = New System.Drawing.Point(27, 15)
        Me.dgvUpdate.MultiSelect = False
        Me.dgvUpdate.Name = "dgvUpdate"
        Me.dgvUpdate.ReadOnly = True
        Me.dgvUpdate.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvUpdate.RowHeadersVisible = False
        Me.dgvUpdate.RowTemplate.Height = 25
        Me.dgvUpdate.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUpdate.ShowCellToolTips = False
        Me.dgvUpdate.Size = New System.Drawing.Size(826, 474)
        Me.dgvUpdate.TabIndex = 6
        Me.dgvUpdate.TabStop = False
        '
        'colNYUKIN_ITEM_Update
        '
        Me.colNYUKIN_ITEM_Update.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Update.Frozen = True
        Me.colNYUKIN_ITEM_Update.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Update.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Update.Name = "colNYUKIN_ITEM_Update"
        Me.colNYUKIN_ITEM_Update.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Update
        '
        Me.colNYUKIN_ITEM_MEI_Update.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Update.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Update.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Update.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Update.Name = "colNYUKIN_ITEM_MEI_Update"
        Me.colNYUKIN_ITEM_MEI_Update.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Update.Width = 257
        '
        'colCLASS_KBN_MEI_Update
        '
        Me.colCLASS_KBN_MEI_Update.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Update.Frozen = True
        Me.colCLASS_KBN_MEI_Update.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Update.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Update.Name = "colCLASS_KBN_MEI_Update"
        Me.colCLASS_KBN_MEI_Update.ReadOnly = True
        Me.colCLASS_KBN_MEI_Update.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Update
        '
        Me.colNYUKIN_ITEM_MEI_PR_Update.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Update.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Update.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Update.Name = "colNYUKIN_ITEM_MEI_PR_Update"
        Me.colNYUKIN_ITEM_MEI_PR_Update.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Update.Width = 240
        '
        'colCLASS_KBN_Update
        '
        Me.colCLASS_KBN_Update.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Update.HeaderText = "分類区分"
        Me.colCLASS_KBN_Update.MaxInputLength = 3
        Me.colCLASS_KBN_Update.Name = "colCLASS_KBN_Update"
        Me.colCLASS_KBN_Update.ReadOnly = True
        Me.colCLASS_KBN_Update.Visible = False
        '
        'colSETTEI_KBN_Update
        '
        Me.colSETTEI_KBN_Update.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Update.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Update.MaxInputLength = 9
        Me.colSETTEI_KBN_Update.Name = "colSETTEI_KBN_Update"
        Me.colSETTEI_KBN_Update.ReadOnly = True
        Me.colSETTEI_KBN_Update.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Update
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Update.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Update.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Update.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Update.Name = "colNYUKIN_ITEM_KEIYAKU_Update"
        Me.colNYUKIN_ITEM_KEIYAKU_Update.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Update.Visible = False
        '
        'tabKaiyaku
        '
        Me.tabKaiyaku.Controls.Add(Me.dgvKaiyaku)
        Me.tabKaiyaku.Location = New System.Drawing.Point(4, 29)
        Me.tabKaiyaku.Name = "tabKaiyaku"
        Me.tabKaiyaku.Size = New System.Drawing.Size(881, 507)
        Me.tabKaiyaku.TabIndex = 3
        Me.tabKaiyaku.Text = "解約時"
        Me.tabKaiyaku.UseVisualStyleBackColor = True
        '
        'dgvKaiyaku
        '
        Me.dgvKaiyaku.AllowUserToAddRows = False
        Me.dgvKaiyaku.AllowUserToDeleteRows = False
        Me.dgvKaiyaku.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKaiyaku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKaiyaku.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKaiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvKaiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKaiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Kaiyaku, Me.colNYUKIN_ITEM_MEI_Kaiyaku, Me.colCLASS_KBN_MEI_Kaiyaku, Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku, Me.colCLASS_KBN_Kaiyaku, Me.colSETTEI_KBN_Kaiyaku, Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku})
        Me.dgvKaiyaku.EnableHeadersVisualStyles = False
        Me.dgvKaiyaku.Location = New System.Drawing.Point(27, 15)
        Me.dgvKaiyaku.MultiSelect = False
        Me.dgvKaiyaku.Name = "dgvKaiyaku"
        Me.dgvKaiyaku.ReadOnly = True
        Me.dgvKaiyaku.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvKaiyaku.RowHeadersVisible = False
        Me.dgvKaiyaku.RowTemplate.Height = 25
        Me.dgvKaiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKaiyaku.ShowCellToolTips = False
        Me.dgvKaiyaku.Size = New System.Drawing.Size(826, 474)
        Me.dgvKaiyaku.TabIndex = 6
        Me.dgvKaiyaku.TabStop = False
        '
        'colNYUKIN_ITEM_Kaiyaku
        '
        Me.colNYUKIN_ITEM_Kaiyaku.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Kaiyaku.Frozen = True
        Me.colNYUKIN_ITEM_Kaiyaku.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Kaiyaku.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Kaiyaku.Name = "colNYUKIN_ITEM_Kaiyaku"
        Me.colNYUKIN_ITEM_Kaiyaku.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Kaiyaku
        '
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.Name = "colNYUKIN_ITEM_MEI_Kaiyaku"
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Kaiyaku.Width = 257
        '
        'colCLASS_KBN_MEI_Kaiyaku
        '
        Me.colCLASS_KBN_MEI_Kaiyaku.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Kaiyaku.Frozen = True
        Me.colCLASS_KBN_MEI_Kaiyaku.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Kaiyaku.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Kaiyaku.Name = "colCLASS_KBN_MEI_Kaiyaku"
        Me.colCLASS_KBN_MEI_Kaiyaku.ReadOnly = True
        Me.colCLASS_KBN_MEI_Kaiyaku.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Kaiyaku
        '
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.Name = "colNYUKIN_ITEM_MEI_PR_Kaiyaku"
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Kaiyaku.Width = 240
        '
        'colCLASS_KBN_Kaiyaku
        '
        Me.colCLASS_KBN_Kaiyaku.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Kaiyaku.HeaderText = "分類区分"
        Me.colCLASS_KBN_Kaiyaku.MaxInputLength = 3
        Me.colCLASS_KBN_Kaiyaku.Name = "colCLASS_KBN_Kaiyaku"
        Me.colCLASS_KBN_Kaiyaku.ReadOnly = True
        Me.colCLASS_KBN_Kaiyaku.Visible = False
        '
        'colSETTEI_KBN_Kaiyaku
        '
        Me.colSETTEI_KBN_Kaiyaku.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Kaiyaku.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Kaiyaku.MaxInputLength = 100
        Me.colSETTEI_KBN_Kaiyaku.Name = "colSETTEI_KBN_Kaiyaku"
        Me.colSETTEI_KBN_Kaiyaku.ReadOnly = True
        Me.colSETTEI_KBN_Kaiyaku.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Kaiyaku
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.Name = "colNYUKIN_ITEM_KEIYAKU_Kaiyaku"
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Kaiyaku.Visible = False
        '
        'tabVariableCost
        '
        Me.tabVariableCost.Controls.Add(Me.dgvVariableCost)
        Me.tabVariableCost.Location = New System.Drawing.Point(4, 29)
        Me.tabVariableCost.Name = "tabVariableCost"
        Me.tabVariableCost.Size = New System.Drawing.Size(881, 507)
        Me.tabVariableCost.TabIndex = 4
        Me.tabVariableCost.Text = "変動費"
        Me.tabVariableCost.UseVisualStyleBackColor = True
        '
        'dgvVariableCost
        '
        Me.dgvVariableCost.AllowUserToAddRows = False
        Me.dgvVariableCost.AllowUserToDeleteRows = False
        Me.dgvVariableCost.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvVariableCost.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvVariableCost.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvVariableCost.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvVariableCost.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvVariableCost.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_VariableCost, Me.colNYUKIN_ITEM_MEI_VariableCost, Me.colCLASS_KBN_MEI_VariableCost, Me.colNYUKIN_ITEM_MEI_PR_VariableCost, Me.colCLASS_KBN_VariableCost, Me.colSETTEI_KBN_VariableCost, Me.colNYUKIN_ITEM_KEIYAKU_VariableCost})
        Me.dgvVariableCost.EnableHeadersVisualStyles = False
        Me.dgvVariableCost.Location = New System.Drawing.Point(27, 15)
        Me.dgvVariableCost.MultiSelect = False
        Me.dgvVariableCost.Name = "dgvVariableCost"
        Me.dgvVariableCost.ReadOnly = True
        Me.dgvVariableCost.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvVariableCost.RowHeadersVisible = False
        Me.dgvVariableCost.RowTemplate.Height = 25
        Me.dgvVariableCost.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvVariableCost.ShowCellToolTips = False
        Me.dgvVariableCost.Size = New System.Drawing.Size(826, 474)
        Me.dgvVariableCost.TabIndex = 6
        Me.dgvVariableCost.TabStop = False
        '
        'colNYUKIN_ITEM_VariableCost
        '
        Me.colNYUKIN_ITEM_VariableCost.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_VariableCost.Frozen = True
        Me.colNYUKIN_ITEM_VariableCost.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_VariableCost.MaxInputLength = 9
        Me.colNYUKIN_ITEM_VariableCost.Name = "colNYUKIN_ITEM_VariableCost"
        Me.colNYUKIN_ITEM_VariableCost.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_VariableCost
        '
        Me.colNYUKIN_ITEM_MEI_VariableCost.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_VariableCost.Frozen = True
        Me.colNYUKIN_ITEM_MEI_VariableCost.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_VariableCost.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_VariableCost.Name = "colNYUKIN_ITEM_MEI_VariableCost"
        Me.colNYUKIN_ITEM_MEI_VariableCost.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_VariableCost.Width = 257
        '
        'colCLASS_KBN_MEI_VariableCost
        '
        Me.colCLASS_KBN_MEI_VariableCost.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_VariableCost.Frozen = True
        Me.colCLASS_KBN_MEI_VariableCost.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_VariableCost.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_VariableCost.Name = "colCLASS_KBN_MEI_VariableCost"
        Me.colCLASS_KBN_MEI_VariableCost.ReadOnly = True
        Me.colCLASS_KBN_MEI_VariableCost.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_VariableCost
        '
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.Name = "colNYUKIN_ITEM_MEI_PR_VariableCost"
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_VariableCost.Width = 240
        '
        'colCLASS_KBN_VariableCost
        '
        Me.colCLASS_KBN_VariableCost.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_VariableCost.HeaderText = "分類区分"
        Me.colCLASS_KBN_VariableCost.MaxInputLength = 3
        Me.colCLASS_KBN_VariableCost.Name = "colCLASS_KBN_VariableCost"
        Me.colCLASS_KBN_VariableCost.ReadOnly = True
        Me.colCLASS_KBN_VariableCost.Visible = False
        '
        'colSETTEI_KBN_VariableCost
        '
        Me.colSETTEI_KBN_VariableCost.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_VariableCost.HeaderText = "設定区分"
        Me.colSETTEI_KBN_VariableCost.MaxInputLength = 100
        Me.colSETTEI_KBN_VariableCost.Name = "colSETTEI_KBN_VariableCost"
        Me.colSETTEI_KBN_VariableCost.ReadOnly = True
        Me.colSETTEI_KBN_VariableCost.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_VariableCost
        '
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.Name = "colNYUKIN_ITEM_KEIYAKU_VariableCost"
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_VariableCost.Visible = False
        '
        'tabOtherSeikyu
        '
        Me.tabOtherSeikyu.Controls.Add(Me.dgvOtherSeikyu)
        Me.tabOtherSeikyu.Location = New System.Drawing.Point(4, 29)
        Me.tabOtherSeikyu.Name = "tabOtherSeikyu"
        Me.tabOtherSeikyu.Size = New System.Drawing.Size(881, 507)
        Me.tabOtherSeikyu.TabIndex = 5
        Me.tabOtherSeikyu.Text = "その他請求"
        Me.tabOtherSeikyu.UseVisualStyleBackColor = True
        '
        'dgvOtherSeikyu
        '
        Me.dgvOtherSeikyu.AllowUserToAddRows = False
        Me.dgvOtherSeikyu.AllowUserToDeleteRows = False
        Me.dgvOtherSeikyu.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvOtherSeikyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOtherSeikyu.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOtherSeikyu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvOtherSeikyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvOtherSeikyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_OtherSeikyu, Me.colNYUKIN_ITEM_MEI_OtherSeikyu, Me.colCLASS_KBN_MEI_OtherSeikyu, Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu, Me.colCLASS_KBN_OtherSeikyu, Me.colSETTEI_KBN_OtherSeikyu, Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu})
        Me.dgvOtherSeikyu.EnableHeadersVisualStyles = False
        Me.dgvOtherSeikyu.Location = New System.Drawing.Point(27, 15)
        Me.dgvOtherSeikyu.MultiSelect = False
        Me.dgvOtherSeikyu.Name = "dgvOtherSeikyu"
        Me.dgvOtherSeikyu.ReadOnly = True
        Me.dgvOtherSeikyu.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvOtherSeikyu.RowHeadersVisible = False
        Me.dgvOtherSeikyu.RowTemplate.Height = 25
        Me.dgvOtherSeikyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOtherSeikyu.ShowCellToolTips = False
        Me.dgvOtherSeikyu.Size = New System.Drawing.Size(826, 474)
        Me.dgvOtherSeikyu.TabIndex = 7
        Me.dgvOtherSeikyu.TabStop = False
        '
        'colNYUKIN_ITEM_OtherSeikyu
        '
        Me.colNYUKIN_ITEM_OtherSeikyu.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_OtherSeikyu.Frozen = True
        Me.colNYUKIN_ITEM_OtherSeikyu.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_OtherSeikyu.MaxInputLength = 9
        Me.colNYUKIN_ITEM_OtherSeikyu.Name = "colNYUKIN_ITEM_OtherSeikyu"
        Me.colNYUKIN_ITEM_OtherSeikyu.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_OtherSeikyu
        '
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.Frozen = True
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.Name = "colNYUKIN_ITEM_MEI_OtherSeikyu"
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_OtherSeikyu.Width = 257
        '
        'colCLASS_KBN_MEI_OtherSeikyu
        '
        Me.colCLASS_KBN_MEI_OtherSeikyu.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_OtherSeikyu.Frozen = True
        Me.colCLASS_KBN_MEI_OtherSeikyu.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_OtherSeikyu.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_OtherSeikyu.Name = "colCLASS_KBN_MEI_OtherSeikyu"
        Me.colCLASS_KBN_MEI_OtherSeikyu.ReadOnly = True
        Me.colCLASS_KBN_MEI_OtherSeikyu.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_OtherSeikyu
        '
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.Name = "colNYUKIN_ITEM_MEI_PR_OtherSeikyu"
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_OtherSeikyu.Width = 240
        '
        'colCLASS_KBN_OtherSeikyu
        '
        Me.colCLASS_KBN_OtherSeikyu.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_OtherSeikyu.HeaderText = "分類区分"
        Me.colCLASS_KBN_OtherSeikyu.MaxInputLength = 3
        Me.colCLASS_KBN_OtherSeikyu.Name = "colCLASS_KBN_OtherSeikyu"
        Me.colCLASS_KBN_OtherSeikyu.ReadOnly = True
        Me.colCLASS_KBN_OtherSeikyu.Visible = False
        '
        'colSETTEI_KBN_OtherSeikyu
        '
        Me.colSETTEI_KBN_OtherSeikyu.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_OtherSeikyu.HeaderText = "設定区分"
        Me.colSETTEI_KBN_OtherSeikyu.MaxInputLength = 100
        Me.colSETTEI_KBN_OtherSeikyu.Name = "colSETTEI_KBN_OtherSeikyu"
        Me.colSETTEI_KBN_OtherSeikyu.ReadOnly = True
        Me.colSETTEI_KBN_OtherSeikyu.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_OtherSeikyu
        '
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.Name = "colNYUKIN_ITEM_KEIYAKU_OtherSeikyu"
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_OtherSeikyu.Visible = False
        '
        'tabPayment
        '
        Me.tabPayment.Controls.Add(Me.dgvPayment)
        Me.tabPayment.Location = New System.Drawing.Point(4, 29)
        Me.tabPayment.Name = "tabPayment"
        Me.tabPayment.Size = New System.Drawing.Size(881, 507)
        Me.tabPayment.TabIndex = 6
        Me.tabPayment.Text = "支払時"
        Me.tabPayment.UseVisualStyleBackColor = True
        '
        'dgvPayment
        '
        Me.dgvPayment.AllowUserToAddRows = False
        Me.dgvPayment.AllowUserToDeleteRows = False
        Me.dgvPayment.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPayment.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPayment.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPayment.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPayment.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvPayment.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Payment, Me.colNYUKIN_ITEM_MEI_Payment, Me.colCLASS_KBN_MEI_Payment, Me.colNYUKIN_ITEM_MEI_PR_Payment, Me.colCLASS_KBN_Payment, Me.colSETTEI_KBN_Payment, Me.colNYUKIN_ITEM_KEIYAKU_Payment})
        Me.dgvPayment.EnableHeadersVisualStyles = False
        Me.dgvPayment.Location = New System.Drawing.Point(27, 15)
        Me.dgvPayment.MultiSelect = False
        Me.dgvPayment.Name = "dgvPayment"
        Me.dgvPayment.ReadOnly = True
        Me.dgvPayment.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvPayment.RowHeadersVisible = False
        Me.dgvPayment.RowTemplate.Height = 25
        Me.dgvPayment.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPayment.ShowCellToolTips = False
        Me.dgvPayment.Size = New System.Drawing.Size(826, 474)
        Me.dgvPayment.TabIndex = 7
        Me.dgvPayment.TabStop = False
        '
        'colNYUKIN_ITEM_Payment
        '
        Me.colNYUKIN_ITEM_Payment.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Payment.Frozen = True
        Me.colNYUKIN_ITEM_Payment.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Payment.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Payment.Name = "colNYUKIN_ITEM_Payment"
        Me.colNYUKIN_ITEM_Payment.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Payment
        '
        Me.colNYUKIN_ITEM_MEI_Payment.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Payment.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Payment.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Payment.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Payment.Name = "colNYUKIN_ITEM_MEI_Payment"
        Me.colNYUKIN_ITEM_MEI_Payment.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Payment.Width = 257
        '
        'colCLASS_KBN_MEI_Payment
        '
        Me.colCLASS_KBN_MEI_Payment.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Payment.Frozen = True
        Me.colCLASS_KBN_MEI_Payment.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Payment.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Payment.Name = "colCLASS_KBN_MEI_Payment"
        Me.colCLASS_KBN_MEI_Payment.ReadOnly = True
        Me.colCLASS_KBN_MEI_Payment.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Payment
        '
        Me.colNYUKIN_ITEM_MEI_PR_Payment.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Payment.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Payment.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Payment.Name = "colNYUKIN_ITEM_MEI_PR_Payment"
        Me.colNYUKIN_ITEM_MEI_PR_Payment.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Payment.Width = 240
        '
        'colCLASS_KBN_Payment
        '
        Me.colCLASS_KBN_Payment.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Payment.HeaderText = "分類区分"
        Me.colCLASS_KBN_Payment.MaxInputLength = 3
        Me.colCLASS_KBN_Payment.Name = "colCLASS_KBN_Payment"
        Me.colCLASS_KBN_Payment.ReadOnly = True
        Me.colCLASS_KBN_Payment.Visible = False
        '
        'colSETTEI_KBN_Payment
        '
        Me.colSETTEI_KBN_Payment.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Payment.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Payment.MaxInputLength = 100
        Me.colSETTEI_KBN_Payment.Name = "colSETTEI_KBN_Payment"
        Me.colSETTEI_KBN_Payment.ReadOnly = True
        Me.colSETTEI_KBN_Payment.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Payment
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.Name = "colNYUKIN_ITEM_KEIYAKU_Payment"
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Payment.Visible = False
        '
        'tabDeductCost
        '
        Me.tabDeductCost.Controls.Add(Me.dgvDeductCost)
        Me.tabDeductCost.Location = New System.Drawing.Point(4, 29)
        Me.tabDeductCost.Name = "tabDeductCost"
        Me.tabDeductCost.Size = New System.Drawing.Size(881, 507)
        Me.tabDeductCost.TabIndex = 7
        Me.tabDeductCost.Text = "控除費"
        Me.tabDeductCost.UseVisualStyleBackColor = True
        '
        'dgvDeductCost
        '
        Me.dgvDeductCost.AllowUserToAddRows = False
        Me.dgvDeductCost.AllowUserToDeleteRows = False
        Me.dgvDeductCost.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvDeductCost.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvDeductCost.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDeductCost.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvDeductCost.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDeductCost.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_DeductCost, Me.colNYUKIN_ITEM_MEI_DeductCost, Me.colCLASS_KBN_MEI_DeductCost, Me.colNYUKIN_ITEM_MEI_PR_DeductCost, Me.colCLASS_KBN_DeductCost, Me.colSETTEI_KBN_DeductCost, Me.colNYUKIN_ITEM_KEIYAKU_DeductCost})
        Me.dgvDeductCost.EnableHeadersVisualStyles = False
        Me.dgvDeductCost.Location = New System.Drawing.Point(27, 15)
        Me.dgvDeductCost.MultiSelect = False
        Me.dgvDeductCost.Name = "dgvDeductCost"
        Me.dgvDeductCost.ReadOnly = True
        Me.dgvDeductCost.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvDeductCost.RowHeadersVisible = False
        Me.dgvDeductCost.RowTemplate.Height = 25
        Me.dgvDeductCost.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDeductCost.ShowCellToolTips = False
        Me.dgvDeductCost.Size = New System.Drawing.Size(826, 474)
        Me.dgvDeductCost.TabIndex = 7
        Me.dgvDeductCost.TabStop = False
        '
        'colNYUKIN_ITEM_DeductCost
        '
        Me.colNYUKIN_ITEM_DeductCost.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_DeductCost.Frozen = True
        Me.colNYUKIN_ITEM_DeductCost.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_DeductCost.MaxInputLength = 9
        Me.colNYUKIN_ITEM_DeductCost.Name = "colNYUKIN_ITEM_DeductCost"
        Me.colNYUKIN_ITEM_DeductCost.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_DeductCost
        '
        Me.colNYUKIN_ITEM_MEI_DeductCost.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_DeductCost.Frozen = True
        Me.colNYUKIN_ITEM_MEI_DeductCost.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_DeductCost.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_DeductCost.Name = "colNYUKIN_ITEM_MEI_DeductCost"
        Me.colNYUKIN_ITEM_MEI_DeductCost.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_DeductCost.Width = 257
        '
        'colCLASS_KBN_MEI_DeductCost
        '
        Me.colCLASS_KBN_MEI_DeductCost.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_DeductCost.Frozen = True
        Me.colCLASS_KBN_MEI_DeductCost.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_DeductCost.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_DeductCost.Name = "colCLASS_KBN_MEI_DeductCost"
        Me.colCLASS_KBN_MEI_DeductCost.ReadOnly = True
        Me.colCLASS_KBN_MEI_DeductCost.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_DeductCost
        '
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.Name = "colNYUKIN_ITEM_MEI_PR_DeductCost"
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_DeductCost.Width = 240
        '
        'colCLASS_KBN_DeductCost
        '
        Me.colCLASS_KBN_DeductCost.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_DeductCost.HeaderText = "分類区分"
        Me.colCLASS_KBN_DeductCost.MaxInputLength = 3
        Me.colCLASS_KBN_DeductCost.Name = "colCLASS_KBN_DeductCost"
        Me.colCLASS_KBN_DeductCost.ReadOnly = True
        Me.colCLASS_KBN_DeductCost.Visible = False
        '
        'colSETTEI_KBN_DeductCost
        '
        Me.colSETTEI_KBN_DeductCost.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_DeductCost.HeaderText = "設定区分"
        Me.colSETTEI_KBN_DeductCost.MaxInputLength = 100
        Me.colSETTEI_KBN_DeductCost.Name = "colSETTEI_KBN_DeductCost"
        Me.colSETTEI_KBN_DeductCost.ReadOnly = True
        Me.colSETTEI_KBN_DeductCost.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_DeductCost
        '
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.Name = "colNYUKIN_ITEM_KEIYAKU_DeductCost"
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_DeductCost.Visible = False
        '
        'tabAssociate
        '
        Me.tabAssociate.Controls.Add(Me.sptAssociate)
        Me.tabAssociate.Location = New System.Drawing.Point(4, 29)
        Me.tabAssociate.Name = "tabAssociate"
        Me.tabAssociate.Size = New System.Drawing.Size(881, 507)
        Me.tabAssociate.TabIndex = 8
        Me.tabAssociate.Text = "敷金・保証金関連付"
        Me.tabAssociate.UseVisualStyleBackColor = True
        '
        'sptAssociate
        '
        Me.sptAssociate.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.sptAssociate.Location = New System.Drawing.Point(3, 3)
        Me.sptAssociate.Name = "sptAssociate"
        Me.sptAssociate.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptAssociate.Panel1
        '
        Me.sptAssociate.Panel1.Controls.Add(Me.dgvShikikin)
        Me.sptAssociate.Panel1.Controls.Add(Me.lblAssociateShikikin)
        '
        'sptAssociate.Panel2
        '
        Me.sptAssociate.Panel2.Controls.Add(Me.dgvHoshokin)
        Me.sptAssociate.Panel2.Controls.Add(Me.lblAssociateHoshokin)
        Me.sptAssociate.Size = New System.Drawing.Size(875, 449)
        Me.sptAssociate.SplitterDistance = 233
        Me.sptAssociate.TabIndex = 0
        '
        'dgvShikikin
        '
        Me.dgvShikikin.AllowUserToAddRows = False
        Me.dgvShikikin.AllowUserToDeleteRows = False
        Me.dgvShikikin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvShikikin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvShikikin.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShikikin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvShikikin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShikikin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAssociateNyukinItem_S, Me.colAssociateKeiyaku_S, Me.colKeiyaku_S, Me.colUpdate_S, Me.colReturn_S, Me.colCancel_S})
        Me.dgvShikikin.EnableHeadersVisualStyles = False
        Me.dgvShikikin.Location = New System.Drawing.Point(12, 40)
        Me.dgvShikikin.MultiSelect = False
        Me.dgvShikikin.Name = "dgvShikikin"
        Me.dgvShikikin.ReadOnly = True
        Me.dgvShikikin.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvShikikin.RowHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvShikikin.RowHeadersVisible = False
        Me.dgvShikikin.RowTemplate.Height = 25
        Me.dgvShikikin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvShikikin.ShowCellToolTips = False
        Me.dgvShikikin.Size = New System.Drawing.Size(849, 140)
        Me.dgvShikikin.TabIndex = 112
        Me.dgvShikikin.TabStop = False
        '
        'colAssociateNyukinItem_S
        '
        Me.colAssociateNyukinItem_S.DataPropertyName = "AssociateNyukinItem"
        Me.colAssociateNyukinItem_S.HeaderText = "関連付け入金項目"
        Me.colAssociateNyukinItem_S.MaxInputLength = 9
        Me.colAssociateNyukinItem_S.Name = "colAssociateNyukinItem_S"
        Me.colAssociateNyukinItem_S.ReadOnly = True
        Me.colAssociateNyukinItem_S.Visible = False
        '
        'colAssociateKeiyaku_S
        '
        Me.colAssociateKeiyaku_S.DataPropertyName = "AssociateKeiyakuItem"
        Me.colAssociateKeiyaku_S.HeaderText = "契約時"
        Me.colAssociateKeiyaku_S.MaxInputLength = 50
        Me.colAssociateKeiyaku_S.Name = "colAssociateKeiyaku_S"
        Me.colAssociateKeiyaku_S.ReadOnly = True
        Me.colAssociateKeiyaku_S.Width = 165
        '
        'colKeiyaku_S
        '
        Me.colKeiyaku_S.DataPropertyName = "KeiyakuItem"
        Me.colKeiyaku_S.HeaderText = "敷引/解約引き(契約時)"
        Me.colKeiyaku_S.MaxInputLength = 50
        Me.colKeiyaku_S.Name = "colKeiyaku_S"
        Me.colKeiyaku_S.ReadOnly = True
        Me.colKeiyaku_S.Width = 165
        '
        'colUpdate_S
        '
        Me.colUpdate_S.DataPropertyName = "UpdateItem"
        Me.colUpdate_S.HeaderText = "更新時"
        Me.colUpdate_S.MaxInputLength = 200
        Me.colUpdate_S.Name = "colUpdate_S"
        Me.colUpdate_S.ReadOnly = True
        Me.colUpdate_S.Width = 165
        '
        'colReturn_S
        '
        Me.colReturn_S.DataPropertyName = "ReturnItem"
        Me.colReturn_S.HeaderText = "解約時(戻し)"
        Me.colReturn_S.MaxInputLength = 50
        Me.colReturn_S.Name = "colReturn_S"
        Me.colReturn_S.ReadOnly = True
        Me.colReturn_S.Width = 165
        '
        'colCancel_S
        '
        Me.colCancel_S.DataPropertyName = "CancelItem"
        Me.colCancel_S.HeaderText = "敷引/解約引き(解約時)"
        Me.colCancel_S.MaxInputLength = 50
        Me.colCancel_S.Name = "colCancel_S"
        Me.colCancel_S.ReadOnly = True
        Me.colCancel_S.Width = 165
        '
        'lblAssociateShikikin
        '
        Me.lblAssociateShikikin.BackColor = System.Drawing.Color.SeaGreen
        Me.lblAssociateShikikin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAssociateShikikin.ForeColor = System.Drawing.Color.White
        Me.lblAssociateShikikin.Location = New System.Drawing.Point(3, 15)
        Me.lblAssociateShikikin.Name = "lblAssociateShikikin"
        Me.lblAssociateShikikin.Size = New System.Drawing.Size(869, 22)
        Me.lblAssociateShikikin.TabIndex = 111
        Me.lblAssociateShikikin.Text = "敷金関連付け"
        Me.lblAssociateShikikin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvHoshokin
        '
        Me.dgvHoshokin.AllowUserToAddRows = False
        Me.dgvHoshokin.AllowUserToDeleteRows = False
        Me.dgvHoshokin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvHoshokin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHoshokin.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle11.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHoshokin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvHoshokin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHoshokin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colAssociateNyukinItem_H, Me.colAssociateKeiyaku_H, Me.colKeiyaku_H, Me.colUpdate_H, Me.colReturn_H, Me.colCancel_H})
        Me.dgvHoshokin.EnableHeadersVisualStyles = False
        Me.dgvHoshokin.Location = New System.Drawing.Point(12, 45)
        Me.dgvHoshokin.MultiSelect = False
        Me.dgvHoshokin.Name = "dgvHoshokin"
        Me.dgvHoshokin.ReadOnly = True
        Me.dgvHoshokin.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle12.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHoshokin.RowHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvHoshokin.RowHeadersVisible = False
        Me.dgvHoshokin.RowTemplate.Height = 25
        Me.dgvHoshokin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHoshokin.ShowCellToolTips = False
        Me.dgvHoshokin.Size = New System.Drawing.Size(849, 140)
        Me.dgvHoshokin.TabIndex = 113
        Me.dgvHoshokin.TabStop = False
        '
        'colAssociateNyukinItem_H
        '
        Me.colAssociateNyukinItem_H.DataPropertyName = "AssociateNyukinItem"
        Me.colAssociateNyukinItem_H.HeaderText = "関連付け入金項目"
        Me.colAssociateNyukinItem_H.MaxInputLength = 9
        Me.colAssociateNyukinItem_H.Name = "colAssociateNyukinItem_H"
        Me.colAssociateNyukinItem_H.ReadOnly = True
        Me.colAssociateNyukinItem_H.Visible = False
        '
        'colAssociateKeiyaku_H
        '
        Me.colAssociateKeiyaku_H.DataPropertyName = "AssociateKeiyakuItem"
        Me.colAssociateKeiyaku_H.HeaderText = "契約時"
        Me.colAssociateKeiyaku_H.MaxInputLength = 50
        Me.colAssociateKeiyaku_H.Name = "colAssociateKeiyaku_H"
        Me.colAssociateKeiyaku_H.ReadOnly = True
        Me.colAssociateKeiyaku_H.Width = 165
        '
        'colKeiyaku_H
        '
        Me.colKeiyaku_H.DataPropertyName = "KeiyakuItem"
        Me.colKeiyaku_H.HeaderText = "敷引/解約引き(契約時)"
        Me.colKeiyaku_H.MaxInputLength = 50
        Me.colKeiyaku_H.Name = "colKeiyaku_H"
        Me.colKeiyaku_H.ReadOnly = True
        Me.colKeiyaku_H.Width = 165
        '
        'colUpdate_H
        '
        Me.colUpdate_H.DataPropertyName = "UpdateItem"
        Me.colUpdate_H.HeaderText = "更新時"
        Me.colUpdate_H.MaxInputLength = 200
        Me.colUpdate_H.Name = "colUpdate_H"
        Me.colUpdate_H.ReadOnly = True
        Me.colUpdate_H.Width = 165
        '
        'colReturn_H
        '
        Me.colReturn_H.DataPropertyName = "ReturnItem"
        Me.colReturn_H.HeaderText = "解約時(戻し)"
        Me.colReturn_H.MaxInputLength = 50
        Me.colReturn_H.Name = "colReturn_H"
        Me.colReturn_H.ReadOnly = True
        Me.colReturn_H.Width = 165
        '
        'colCancel_H
        '
        Me.colCancel_H.DataPropertyName = "CancelItem"
        Me.colCancel_H.HeaderText = "敷引/解約引き(解約時)"
        Me.colCancel_H.MaxInputLength = 50
        Me.colCancel_H.Name = "colCancel_H"
        Me.colCancel_H.ReadOnly = True
        Me.colCancel_H.Width = 165
        '
        'lblAssociateHoshokin
        '
        Me.lblAssociateHoshokin.BackColor = System.Drawing.Color.SeaGreen
        Me.lblAssociateHoshokin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAssociateHoshokin.ForeColor = System.Drawing.Color.White
        Me.lblAssociateHoshokin.Location = New System.Drawing.Point(3, 20)
        Me.lblAssociateHoshokin.Name = "lblAssociateHoshokin"
        Me.lblAssociateHoshokin.Size = New System.Drawing.Size(868, 22)
        Me.lblAssociateHoshokin.TabIndex = 112
        Me.lblAssociateHoshokin.Text = "保証金関連付け"
        Me.lblAssociateHoshokin.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabCsvOutput
        '
        Me.tabCsvOutput.Controls.Add(Me.dgvCsv)
        Me.tabCsvOutput.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tabCsvOutput.Location = New System.Drawing.Point(4, 29)
        Me.tabCsvOutput.Name = "tabCsvOutput"
        Me.tabCsvOutput.Padding = New System.Windows.Forms.Padding(3)
        Me.tabCsvOutput.Size = New System.Drawing.Size(881, 507)
        Me.tabCsvOutput.TabIndex = 9
        Me.tabCsvOutput.Text = "CSV出力用"
        Me.tabCsvOutput.UseVisualStyleBackColor = True
        '
        'dgvCsv
        '
        Me.dgvCsv.AllowUserToAddRows = False
        Me.dgvCsv.AllowUserToDeleteRows = False
        Me.dgvCsv.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvCsv.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvCsv.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvCsv.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvCsv.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvCsv.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_ITEM_Csv, Me.colNYUKIN_ITEM_MEI_Csv, Me.colCLASS_KBN_MEI_Csv, Me.colNYUKIN_ITEM_MEI_PR_Csv, Me.colCLASS_KBN_Csv, Me.colSETTEI_KBN_Csv, Me.colNYUKIN_ITEM_KEIYAKU_Csv})
        Me.dgvCsv.EnableHeadersVisualStyles = False
        Me.dgvCsv.Location = New System.Drawing.Point(27, 15)
        Me.dgvCsv.MultiSelect = False
        Me.dgvCsv.Name = "dgvCsv"
        Me.dgvCsv.ReadOnly = True
        Me.dgvCsv.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvCsv.RowHeadersVisible = False
        Me.dgvCsv.RowTemplate.Height = 25
        Me.dgvCsv.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvCsv.ShowCellToolTips = False
        Me.dgvCsv.Size = New System.Drawing.Size(826, 474)
        Me.dgvCsv.TabIndex = 6
        Me.dgvCsv.TabStop = False
        '
        'colNYUKIN_ITEM_Csv
        '
        Me.colNYUKIN_ITEM_Csv.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM_Csv.Frozen = True
        Me.colNYUKIN_ITEM_Csv.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_Csv.MaxInputLength = 9
        Me.colNYUKIN_ITEM_Csv.Name = "colNYUKIN_ITEM_Csv"
        Me.colNYUKIN_ITEM_Csv.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI_Csv
        '
        Me.colNYUKIN_ITEM_MEI_Csv.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI_Csv.Frozen = True
        Me.colNYUKIN_ITEM_MEI_Csv.HeaderText = "入金項目名称"
        Me.colNYUKIN_ITEM_MEI_Csv.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_Csv.Name = "colNYUKIN_ITEM_MEI_Csv"
        Me.colNYUKIN_ITEM_MEI_Csv.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_Csv.Width = 257
        '
        'colCLASS_KBN_MEI_Csv
        '
        Me.colCLASS_KBN_MEI_Csv.DataPropertyName = "CLASS_KBN_MEI"
        Me.colCLASS_KBN_MEI_Csv.Frozen = True
        Me.colCLASS_KBN_MEI_Csv.HeaderText = "分類"
        Me.colCLASS_KBN_MEI_Csv.MaxInputLength = 50
        Me.colCLASS_KBN_MEI_Csv.Name = "colCLASS_KBN_MEI_Csv"
        Me.colCLASS_KBN_MEI_Csv.ReadOnly = True
        Me.colCLASS_KBN_MEI_Csv.Width = 210
        '
        'colNYUKIN_ITEM_MEI_PR_Csv
        '
        Me.colNYUKIN_ITEM_MEI_PR_Csv.DataPropertyName = "NYUKIN_ITEM_MEI_PR"
        Me.colNYUKIN_ITEM_MEI_PR_Csv.HeaderText = "入金項目名称印刷用"
        Me.colNYUKIN_ITEM_MEI_PR_Csv.MaxInputLength = 50
        Me.colNYUKIN_ITEM_MEI_PR_Csv.Name = "colNYUKIN_ITEM_MEI_PR_Csv"
        Me.colNYUKIN_ITEM_MEI_PR_Csv.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI_PR_Csv.Width = 240
        '
        'colCLASS_KBN_Csv
        '
        Me.colCLASS_KBN_Csv.DataPropertyName = "CLASS_KBN"
        Me.colCLASS_KBN_Csv.HeaderText = "分類区分"
        Me.colCLASS_KBN_Csv.MaxInputLength = 3
        Me.colCLASS_KBN_Csv.Name = "colCLASS_KBN_Csv"
        Me.colCLASS_KBN_Csv.ReadOnly = True
        Me.colCLASS_KBN_Csv.Visible = False
        '
        'colSETTEI_KBN_Csv
        '
        Me.colSETTEI_KBN_Csv.DataPropertyName = "SETTEI_KBN"
        Me.colSETTEI_KBN_Csv.HeaderText = "設定区分"
        Me.colSETTEI_KBN_Csv.MaxInputLength = 100
        Me.colSETTEI_KBN_Csv.Name = "colSETTEI_KBN_Csv"
        Me.colSETTEI_KBN_Csv.ReadOnly = True
        Me.colSETTEI_KBN_Csv.Visible = False
        '
        'colNYUKIN_ITEM_KEIYAKU_Csv
        '
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.DataPropertyName = "NYUKIN_ITEM_KEIYAKU"
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.HeaderText = "入金項目_契約時"
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.MaxInputLength = 9
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.Name = "colNYUKIN_ITEM_KEIYAKU_Csv"
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.ReadOnly = True
        Me.colNYUKIN_ITEM_KEIYAKU_Csv.Visible = False
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(656, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 11
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(782, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 12
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.btnDel)
        Me.pnlBottom.Controls.Add(Me.btnUpd)
        Me.pnlBottom.Controls.Add(Me.btnIns)
        Me.pnlBottom.Location = New System.Drawing.Point(-241, 615)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(1160, 54)
        Me.pnlBottom.TabIndex = 13
        Me.pnlBottom.TabStop = True
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(1023, 10)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 2
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(897, 10)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 1
        Me.btnUpd.Text = "修正"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(771, 10)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 0
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(34, 25)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 17
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'frmNyukinItemList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(954, 681)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.tabMain)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Name = "frmNyukinItemList"
        Me.Text = "入金項目一覧"
        Me.tabMain.ResumeLayout(False)
        Me.tabNormal.ResumeLayout(False)
        CType(Me.dgvNormal, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKeiyaku.ResumeLayout(False)
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabUpdate.ResumeLayout(False)
        CType(Me.dgvUpdate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKaiyaku.ResumeLayout(False)
        CType(Me.dgvKaiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabVariableCost.ResumeLayout(False)
        CType(Me.dgvVariableCost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabOtherSeikyu.ResumeLayout(False)
        CType(Me.dgvOtherSeikyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabPayment.ResumeLayout(False)
        CType(Me.dgvPayment, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDeductCost.ResumeLayout(False)
        CType(Me.dgvDeductCost, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabAssociate.ResumeLayout(False)
        Me.sptAssociate.Panel1.ResumeLayout(False)
        Me.sptAssociate.Panel2.ResumeLayout(False)
        CType(Me.sptAssociate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptAssociate.ResumeLayout(False)
        CType(Me.dgvShikikin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvHoshokin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabCsvOutput.ResumeLayout(False)
        CType(Me.dgvCsv, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
