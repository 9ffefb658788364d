<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmImpNyukin_Sub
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvResult = New System.Windows.Forms.DataGridView()
        Me.dgvImpNyukinm = New System.Windows.Forms.DataGridView()
        Me.dgvImpResult = New System.Windows.Forms.DataGridView()
        Me.scNykinSub1 = New System.Windows.Forms.SplitContainer()
        Me.chkTaisho = New System.Windows.Forms.CheckBox()
        Me.scNykinSub2 = New System.Windows.Forms.SplitContainer()
        Me.scNykinSub3 = New System.Windows.Forms.SplitContainer()
        Me.colNYUKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKOMIMEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKINGAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_TARGET = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSHA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU_TOTAL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKESHIKOMIGAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUMONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU_RESULT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU_RESULT = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvImpNyukinm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvImpResult, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.scNykinSub1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scNykinSub1.Panel1.SuspendLayout()
        Me.scNykinSub1.Panel2.SuspendLayout()
        Me.scNykinSub1.SuspendLayout()
        CType(Me.scNykinSub2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scNykinSub2.Panel1.SuspendLayout()
        Me.scNykinSub2.Panel2.SuspendLayout()
        Me.scNykinSub2.SuspendLayout()
        CType(Me.scNykinSub3, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.scNykinSub3.Panel1.SuspendLayout()
        Me.scNykinSub3.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvResult
        '
        Me.dgvResult.AllowUserToAddRows = False
        Me.dgvResult.AllowUserToDeleteRows = False
        Me.dgvResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colNYUKIN_DATE, Me.colFURIKOMIMEI_KANA, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKINGAKU, Me.colNYUKIN_TARGET, Me.colSEQ_NO})
        Me.dgvResult.EnableHeadersVisualStyles = False
        Me.dgvResult.Location = New System.Drawing.Point(0, 37)
        Me.dgvResult.Name = "dgvResult"
        Me.dgvResult.ReadOnly = True
        Me.dgvResult.RowHeadersVisible = False
        Me.dgvResult.RowHeadersWidth = 62
        Me.dgvResult.RowTemplate.Height = 25
        Me.dgvResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvResult.Size = New System.Drawing.Size(1021, 175)
        Me.dgvResult.TabIndex = 0
        Me.dgvResult.TabStop = False
        '
        'dgvImpNyukinm
        '
        Me.dgvImpNyukinm.AllowUserToAddRows = False
        Me.dgvImpNyukinm.AllowUserToDeleteRows = False
        Me.dgvImpNyukinm.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpNyukinm.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvImpNyukinm.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpNyukinm.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSEIKYU_MONTH, Me.colSEIKYUSHA, Me.colSEIKYU_GAKU_TOTAL, Me.colKESHIKOMIGAKU, Me.colNYUKIN_ID, Me.colKYS_ID})
        Me.dgvImpNyukinm.EnableHeadersVisualStyles = False
        Me.dgvImpNyukinm.Location = New System.Drawing.Point(0, 0)
        Me.dgvImpNyukinm.Name = "dgvImpNyukinm"
        Me.dgvImpNyukinm.ReadOnly = True
        Me.dgvImpNyukinm.RowHeadersVisible = False
        Me.dgvImpNyukinm.RowHeadersWidth = 62
        Me.dgvImpNyukinm.RowTemplate.Height = 25
        Me.dgvImpNyukinm.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvImpNyukinm.Size = New System.Drawing.Size(1021, 224)
        Me.dgvImpNyukinm.TabIndex = 1
        Me.dgvImpNyukinm.TabStop = False
        '
        'dgvImpResult
        '
        Me.dgvImpResult.AllowUserToAddRows = False
        Me.dgvImpResult.AllowUserToDeleteRows = False
        Me.dgvImpResult.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvImpResult.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvImpResult.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvImpResult.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKBN, Me.colSEIKYUMONTH, Me.colNYUKIN_ITEM_MEI, Me.colSEIKYU_GAKU_RESULT, Me.colNYUKIN_GAKU_RESULT, Me.colNYUKIN_ITEM})
        Me.dgvImpResult.EnableHeadersVisualStyles = False
        Me.dgvImpResult.Location = New System.Drawing.Point(0, 0)
        Me.dgvImpResult.Name = "dgvImpResult"
        Me.dgvImpResult.ReadOnly = True
        Me.dgvImpResult.RowHeadersVisible = False
        Me.dgvImpResult.RowHeadersWidth = 62
        Me.dgvImpResult.RowTemplate.Height = 25
        Me.dgvImpResult.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvImpResult.Size = New System.Drawing.Size(617, 216)
        Me.dgvImpResult.TabIndex = 2
        Me.dgvImpResult.TabStop = False
        '
        'scNykinSub1
        '
        Me.scNykinSub1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.scNykinSub1.Location = New System.Drawing.Point(12, 12)
        Me.scNykinSub1.Name = "scNykinSub1"
        Me.scNykinSub1.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scNykinSub1.Panel1
        '
        Me.scNykinSub1.Panel1.Controls.Add(Me.chkTaisho)
        Me.scNykinSub1.Panel1.Controls.Add(Me.dgvResult)
        '
        'scNykinSub1.Panel2
        '
        Me.scNykinSub1.Panel2.Controls.Add(Me.scNykinSub2)
        Me.scNykinSub1.Size = New System.Drawing.Size(1021, 672)
        Me.scNykinSub1.SplitterDistance = 224
        Me.scNykinSub1.TabIndex = 3
        '
        'chkTaisho
        '
        Me.chkTaisho.AutoSize = True
        Me.chkTaisho.Font = New System.Drawing.Font("メイリオ", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.chkTaisho.Location = New System.Drawing.Point(4, 6)
        Me.chkTaisho.Name = "chkTaisho"
        Me.chkTaisho.Size = New System.Drawing.Size(104, 21)
        Me.chkTaisho.TabIndex = 1
        Me.chkTaisho.Text = "除外を表示する"
        Me.chkTaisho.UseVisualStyleBackColor = True
        '
        'scNykinSub2
        '
        Me.scNykinSub2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scNykinSub2.Location = New System.Drawing.Point(0, 0)
        Me.scNykinSub2.Name = "scNykinSub2"
        Me.scNykinSub2.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'scNykinSub2.Panel1
        '
        Me.scNykinSub2.Panel1.Controls.Add(Me.dgvImpNyukinm)
        '
        'scNykinSub2.Panel2
        '
        Me.scNykinSub2.Panel2.Controls.Add(Me.scNykinSub3)
        Me.scNykinSub2.Size = New System.Drawing.Size(1021, 444)
        Me.scNykinSub2.SplitterDistance = 224
        Me.scNykinSub2.TabIndex = 4
        '
        'scNykinSub3
        '
        Me.scNykinSub3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.scNykinSub3.Location = New System.Drawing.Point(0, 0)
        Me.scNykinSub3.Name = "scNykinSub3"
        '
        'scNykinSub3.Panel1
        '
        Me.scNykinSub3.Panel1.Controls.Add(Me.dgvImpResult)
        Me.scNykinSub3.Size = New System.Drawing.Size(1021, 216)
        Me.scNykinSub3.SplitterDistance = 617
        Me.scNykinSub3.TabIndex = 3
        '
        'colNYUKIN_DATE
        '
        Me.colNYUKIN_DATE.DataPropertyName = "NYUKIN_DATE"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colNYUKIN_DATE.DefaultCellStyle = DataGridViewCellStyle4
        Me.colNYUKIN_DATE.Frozen = True
        Me.colNYUKIN_DATE.HeaderText = "入金日"
        Me.colNYUKIN_DATE.MinimumWidth = 8
        Me.colNYUKIN_DATE.Name = "colNYUKIN_DATE"
        Me.colNYUKIN_DATE.ReadOnly = True
        Me.colNYUKIN_DATE.Width = 150
        '
        'colFURIKOMIMEI_KANA
        '
        Me.colFURIKOMIMEI_KANA.DataPropertyName = "FURIKOMIMEI_KANA"
        Me.colFURIKOMIMEI_KANA.Frozen = True
        Me.colFURIKOMIMEI_KANA.HeaderText = "振込名カナ"
        Me.colFURIKOMIMEI_KANA.MinimumWidth = 8
        Me.colFURIKOMIMEI_KANA.Name = "colFURIKOMIMEI_KANA"
        Me.colFURIKOMIMEI_KANA.ReadOnly = True
        Me.colFURIKOMIMEI_KANA.Width = 180
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.Frozen = True
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.MinimumWidth = 8
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 200
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.MinimumWidth = 8
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.Width = 150
        '
        'colKINGAKU
        '
        Me.colKINGAKU.DataPropertyName = "KINGAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colKINGAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colKINGAKU.HeaderText = "金額"
        Me.colKINGAKU.MinimumWidth = 8
        Me.colKINGAKU.Name = "colKINGAKU"
        Me.colKINGAKU.ReadOnly = True
        Me.colKINGAKU.Width = 150
        '
        'colNYUKIN_TARGET
        '
        Me.colNYUKIN_TARGET.DataPropertyName = "NYUKIN_TARGET"
        Me.colNYUKIN_TARGET.HeaderText = "入金対象"
        Me.colNYUKIN_TARGET.MinimumWidth = 8
        Me.colNYUKIN_TARGET.Name = "colNYUKIN_TARGET"
        Me.colNYUKIN_TARGET.ReadOnly = True
        Me.colNYUKIN_TARGET.Width = 150
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "連番"
        Me.colSEQ_NO.MinimumWidth = 8
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.ReadOnly = True
        Me.colSEQ_NO.Visible = False
        Me.colSEQ_NO.Width = 150
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.Frozen = True
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 8
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.Frozen = True
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 8
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 120
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYU_MONTH.Frozen = True
        Me.colSEIKYU_MONTH.HeaderText = "家賃月"
        Me.colSEIKYU_MONTH.MinimumWidth = 8
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        '
        'colSEIKYUSHA
        '
        Me.colSEIKYUSHA.DataPropertyName = "KYS_MEI"
        Me.colSEIKYUSHA.Frozen = True
        Me.colSEIKYUSHA.HeaderText = "請求者"
        Me.colSEIKYUSHA.MinimumWidth = 8
        Me.colSEIKYUSHA.Name = "colSEIKYUSHA"
        Me.colSEIKYUSHA.ReadOnly = True
        Me.colSEIKYUSHA.Width = 150
        '
        'colSEIKYU_GAKU_TOTAL
        '
        Me.colSEIKYU_GAKU_TOTAL.DataPropertyName = "SEIKYU_GAKU_TOTAL"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colSEIKYU_GAKU_TOTAL.DefaultCellStyle = DataGridViewCellStyle6
        Me.colSEIKYU_GAKU_TOTAL.HeaderText = "請求額"
        Me.colSEIKYU_GAKU_TOTAL.MinimumWidth = 8
        Me.colSEIKYU_GAKU_TOTAL.Name = "colSEIKYU_GAKU_TOTAL"
        Me.colSEIKYU_GAKU_TOTAL.ReadOnly = True
        Me.colSEIKYU_GAKU_TOTAL.Width = 150
        '
        'colKESHIKOMIGAKU
        '
        Me.colKESHIKOMIGAKU.DataPropertyName = "KESHIKOMIGAKU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colKESHIKOMIGAKU.DefaultCellStyle = DataGridViewCellStyle7
        Me.colKESHIKOMIGAKU.HeaderText = "消込額"
        Me.colKESHIKOMIGAKU.MinimumWidth = 8
        Me.colKESHIKOMIGAKU.Name = "colKESHIKOMIGAKU"
        Me.colKESHIKOMIGAKU.ReadOnly = True
        Me.colKESHIKOMIGAKU.Width = 150
        '
        'colNYUKIN_ID
        '
        Me.colNYUKIN_ID.DataPropertyName = "NYUKIN_ID"
        Me.colNYUKIN_ID.HeaderText = "入金ID"
        Me.colNYUKIN_ID.MinimumWidth = 8
        Me.colNYUKIN_ID.Name = "colNYUKIN_ID"
        Me.colNYUKIN_ID.ReadOnly = True
        Me.colNYUKIN_ID.Visible = False
        Me.colNYUKIN_ID.Width = 150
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
        'colKBN
        '
        Me.colKBN.DataPropertyName = "KBN"
        Me.colKBN.Frozen = True
        Me.colKBN.HeaderText = "区分"
        Me.colKBN.MinimumWidth = 8
        Me.colKBN.Name = "colKBN"
        Me.colKBN.ReadOnly = True
        Me.colKBN.Visible = False
        Me.colKBN.Width = 150
        '
        'colSEIKYUMONTH
        '
        Me.colSEIKYUMONTH.DataPropertyName = "SEIKYU_MONTH"
        Me.colSEIKYUMONTH.Frozen = True
        Me.colSEIKYUMONTH.HeaderText = "家賃月"
        Me.colSEIKYUMONTH.MinimumWidth = 8
        Me.colSEIKYUMONTH.Name = "colSEIKYUMONTH"
        Me.colSEIKYUMONTH.ReadOnly = True
        '
        'colNYUKIN_ITEM_MEI
        '
        Me.colNYUKIN_ITEM_MEI.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.Frozen = True
        Me.colNYUKIN_ITEM_MEI.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM_MEI.MinimumWidth = 8
        Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
        Me.colNYUKIN_ITEM_MEI.ReadOnly = True
        Me.colNYUKIN_ITEM_MEI.Width = 180
        '
        'colSEIKYU_GAKU_RESULT
        '
        Me.colSEIKYU_GAKU_RESULT.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colSEIKYU_GAKU_RESULT.DefaultCellStyle = DataGridViewCellStyle8
        Me.colSEIKYU_GAKU_RESULT.HeaderText = "請求額(込)"
        Me.colSEIKYU_GAKU_RESULT.MinimumWidth = 8
        Me.colSEIKYU_GAKU_RESULT.Name = "colSEIKYU_GAKU_RESULT"
        Me.colSEIKYU_GAKU_RESULT.ReadOnly = True
        Me.colSEIKYU_GAKU_RESULT.Width = 150
        '
        'colNYUKIN_GAKU_RESULT
        '
        Me.colNYUKIN_GAKU_RESULT.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colNYUKIN_GAKU_RESULT.DefaultCellStyle = DataGridViewCellStyle9
        Me.colNYUKIN_GAKU_RESULT.HeaderText = "入金額"
        Me.colNYUKIN_GAKU_RESULT.MinimumWidth = 8
        Me.colNYUKIN_GAKU_RESULT.Name = "colNYUKIN_GAKU_RESULT"
        Me.colNYUKIN_GAKU_RESULT.ReadOnly = True
        Me.colNYUKIN_GAKU_RESULT.Width = 150
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.MinimumWidth = 8
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.ReadOnly = True
        Me.colNYUKIN_ITEM.Visible = False
        Me.colNYUKIN_ITEM.Width = 150
        '
        'frmImpNyukin_Sub
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1045, 696)
        Me.Controls.Add(Me.scNykinSub1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmImpNyukin_Sub"
        Me.Text = "消込情報(入金マッチング)"
        CType(Me.dgvResult, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvImpNyukinm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvImpResult, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scNykinSub1.Panel1.ResumeLayout(False)
        Me.scNykinSub1.Panel1.PerformLayout()
        Me.scNykinSub1.Panel2.ResumeLayout(False)
        CType(Me.scNykinSub1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scNykinSub1.ResumeLayout(False)
        Me.scNykinSub2.Panel1.ResumeLayout(False)
        Me.scNykinSub2.Panel2.ResumeLayout(False)
        CType(Me.scNykinSub2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scNykinSub2.ResumeLayout(False)
        Me.scNykinSub3.Panel1.ResumeLayout(False)
        CType(Me.scNykinSub3, System.ComponentModel.ISupportInitialize).EndInit()
        Me.scNykinSub3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvResult As DataGridView
    Friend WithEvents dgvImpNyukinm As DataGridView
    Friend WithEvents dgvImpResult As DataGridView
    Friend WithEvents colNYUKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKOMIMEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKINGAKU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_TARGET As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSHA As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU_TOTAL As DataGridViewTextBoxColumn
    Friend WithEvents colKESHIKOMIGAKU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents scNykinSub1 As SplitContainer
    Friend WithEvents scNykinSub2 As SplitContainer
    Friend WithEvents scNykinSub3 As SplitContainer
    Friend WithEvents colKBN As DataGridViewTextBoxColumn
    Friend WithEvents DataGridViewTextBoxColumn1 As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU_RESULT As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU_RESULT As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUMONTH As DataGridViewTextBoxColumn
    Friend WithEvents chkTaisho As CheckBox
End Class
