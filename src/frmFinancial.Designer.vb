<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmFinancial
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
        Me.lblBranchMei = New System.Windows.Forms.Label()
        Me.dgvBankList = New System.Windows.Forms.DataGridView()
        Me.lblBankMei = New System.Windows.Forms.Label()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblBranchMeiKana = New System.Windows.Forms.Label()
        Me.lblBankMeiKana = New System.Windows.Forms.Label()
        Me.txtBANK_MEI = New System.Windows.Forms.TextBox()
        Me.txtBRANCH_MEI = New System.Windows.Forms.TextBox()
        Me.txtBANK_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.txtBRANCH_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblBranchMei
        '
        Me.lblBranchMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBranchMei.Location = New System.Drawing.Point(25, 99)
        Me.lblBranchMei.Name = "lblBranchMei"
        Me.lblBranchMei.Size = New System.Drawing.Size(48, 27)
        Me.lblBranchMei.TabIndex = 2
        Me.lblBranchMei.Text = "支店名"
        Me.lblBranchMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvBankList
        '
        Me.dgvBankList.AllowUserToAddRows = False
        Me.dgvBankList.AllowUserToDeleteRows = False
        Me.dgvBankList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBankList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBankList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBankList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBankList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBankList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBANK_MEI, Me.colBANK_MEI_KANA, Me.colBRANCH_MEI, Me.colBRANCH_MEI_KANA, Me.colBANK_CD, Me.colBRANCH_CD})
        Me.dgvBankList.EnableHeadersVisualStyles = False
        Me.dgvBankList.Location = New System.Drawing.Point(25, 151)
        Me.dgvBankList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvBankList.MultiSelect = False
        Me.dgvBankList.Name = "dgvBankList"
        Me.dgvBankList.ReadOnly = True
        Me.dgvBankList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBankList.RowHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBankList.RowHeadersVisible = False
        Me.dgvBankList.RowTemplate.Height = 25
        Me.dgvBankList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankList.ShowCellToolTips = False
        Me.dgvBankList.Size = New System.Drawing.Size(725, 342)
        Me.dgvBankList.TabIndex = 40
        Me.dgvBankList.TabStop = False
        '
        'lblBankMei
        '
        Me.lblBankMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBankMei.Location = New System.Drawing.Point(25, 64)
        Me.lblBankMei.Name = "lblBankMei"
        Me.lblBankMei.Size = New System.Drawing.Size(74, 27)
        Me.lblBankMei.TabIndex = 0
        Me.lblBankMei.Text = "金融機関名"
        Me.lblBankMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(657, 13)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 5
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
        Me.btnSearch.Location = New System.Drawing.Point(531, 13)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblBranchMeiKana
        '
        Me.lblBranchMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBranchMeiKana.Location = New System.Drawing.Point(394, 99)
        Me.lblBranchMeiKana.Name = "lblBranchMeiKana"
        Me.lblBranchMeiKana.Size = New System.Drawing.Size(74, 27)
        Me.lblBranchMeiKana.TabIndex = 3
        Me.lblBranchMeiKana.Text = "支店名カナ"
        Me.lblBranchMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBankMeiKana
        '
        Me.lblBankMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBankMeiKana.Location = New System.Drawing.Point(394, 64)
        Me.lblBankMeiKana.Name = "lblBankMeiKana"
        Me.lblBankMeiKana.Size = New System.Drawing.Size(100, 27)
        Me.lblBankMeiKana.TabIndex = 1
        Me.lblBankMeiKana.Text = "金融機関名カナ"
        Me.lblBankMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBANK_MEI
        '
        Me.txtBANK_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBANK_MEI.Location = New System.Drawing.Point(124, 64)
        Me.txtBANK_MEI.MaxLength = 100
        Me.txtBANK_MEI.Name = "txtBANK_MEI"
        Me.txtBANK_MEI.Size = New System.Drawing.Size(200, 27)
        Me.txtBANK_MEI.TabIndex = 0
        '
        'txtBRANCH_MEI
        '
        Me.txtBRANCH_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtBRANCH_MEI.Location = New System.Drawing.Point(124, 99)
        Me.txtBRANCH_MEI.MaxLength = 100
        Me.txtBRANCH_MEI.Name = "txtBRANCH_MEI"
        Me.txtBRANCH_MEI.Size = New System.Drawing.Size(200, 27)
        Me.txtBRANCH_MEI.TabIndex = 2
        '
        'txtBANK_MEI_KANA
        '
        Me.txtBANK_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBANK_MEI_KANA.Location = New System.Drawing.Point(513, 64)
        Me.txtBANK_MEI_KANA.MaxLength = 100
        Me.txtBANK_MEI_KANA.Name = "txtBANK_MEI_KANA"
        Me.txtBANK_MEI_KANA.Size = New System.Drawing.Size(200, 27)
        Me.txtBANK_MEI_KANA.TabIndex = 1
        '
        'txtBRANCH_MEI_KANA
        '
        Me.txtBRANCH_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBRANCH_MEI_KANA.Location = New System.Drawing.Point(513, 99)
        Me.txtBRANCH_MEI_KANA.MaxLength = 100
        Me.txtBRANCH_MEI_KANA.Name = "txtBRANCH_MEI_KANA"
        Me.txtBRANCH_MEI_KANA.Size = New System.Drawing.Size(200, 27)
        Me.txtBRANCH_MEI_KANA.TabIndex = 3
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.MaxInputLength = 100
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 207
        '
        'colBANK_MEI_KANA
        '
        Me.colBANK_MEI_KANA.DataPropertyName = "BANK_MEI_KANA"
        Me.colBANK_MEI_KANA.HeaderText = "金融機関名カナ"
        Me.colBANK_MEI_KANA.MaxInputLength = 100
        Me.colBANK_MEI_KANA.Name = "colBANK_MEI_KANA"
        Me.colBANK_MEI_KANA.ReadOnly = True
        Me.colBANK_MEI_KANA.Width = 160
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.MaxInputLength = 100
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.Width = 180
        '
        'colBRANCH_MEI_KANA
        '
        Me.colBRANCH_MEI_KANA.DataPropertyName = "BRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.HeaderText = "支店名カナ"
        Me.colBRANCH_MEI_KANA.MaxInputLength = 100
        Me.colBRANCH_MEI_KANA.Name = "colBRANCH_MEI_KANA"
        Me.colBRANCH_MEI_KANA.ReadOnly = True
        Me.colBRANCH_MEI_KANA.Width = 160
        '
        'colBANK_CD
        '
        Me.colBANK_CD.DataPropertyName = "BANK_CD"
        Me.colBANK_CD.HeaderText = "金融機関CD"
        Me.colBANK_CD.MaxInputLength = 9
        Me.colBANK_CD.Name = "colBANK_CD"
        Me.colBANK_CD.ReadOnly = True
        Me.colBANK_CD.Visible = False
        '
        'colBRANCH_CD
        '
        Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
        Me.colBRANCH_CD.HeaderText = "支店CD"
        Me.colBRANCH_CD.MaxInputLength = 9
        Me.colBRANCH_CD.Name = "colBRANCH_CD"
        Me.colBRANCH_CD.ReadOnly = True
        Me.colBRANCH_CD.Visible = False
        '
        'frmFinancial
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 511)
        Me.Controls.Add(Me.txtBRANCH_MEI_KANA)
        Me.Controls.Add(Me.txtBANK_MEI_KANA)
        Me.Controls.Add(Me.txtBRANCH_MEI)
        Me.Controls.Add(Me.txtBANK_MEI)
        Me.Controls.Add(Me.lblBranchMeiKana)
        Me.Controls.Add(Me.lblBankMeiKana)
        Me.Controls.Add(Me.lblBranchMei)
        Me.Controls.Add(Me.dgvBankList)
        Me.Controls.Add(Me.lblBankMei)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmFinancial"
        Me.Text = "金融機関検索"
        CType(Me.dgvBankList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblBranchMei As Label
    Friend WithEvents dgvBankList As DataGridView
    Friend WithEvents lblBankMei As Label
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents lblBranchMeiKana As Label
    Friend WithEvents lblBankMeiKana As Label
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
    Friend WithEvents txtBANK_MEI As TextBox
    Friend WithEvents txtBRANCH_MEI As TextBox
    Friend WithEvents txtBANK_MEI_KANA As TextBox
    Friend WithEvents txtBRANCH_MEI_KANA As TextBox
End Class
