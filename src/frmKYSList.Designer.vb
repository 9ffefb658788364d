<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKYSList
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.dgvKYSList = New System.Windows.Forms.DataGridView()
        Me.colKYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKYS_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKBN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colRENRAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblKysID = New System.Windows.Forms.Label()
        Me.lblKYSMei = New System.Windows.Forms.Label()
        Me.lblKYSMeiKana = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.txtKYS_MEI = New System.Windows.Forms.TextBox()
        Me.txtKYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.pnlBottom.SuspendLayout()
        CType(Me.dgvKYSList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(519, 13)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 5
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(393, 13)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 4
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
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
        Me.btnSearch.Location = New System.Drawing.Point(267, 13)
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
        Me.btnEnd.Location = New System.Drawing.Point(645, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 6
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.btnDel)
        Me.pnlBottom.Controls.Add(Me.btnUpd)
        Me.pnlBottom.Controls.Add(Me.btnIns)
        Me.pnlBottom.Location = New System.Drawing.Point(30, 407)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(730, 54)
        Me.pnlBottom.TabIndex = 7
        Me.pnlBottom.TabStop = True
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(615, 10)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 2
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(489, 10)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 1
        Me.btnUpd.Text = "修正"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(363, 10)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 0
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'dgvKYSList
        '
        Me.dgvKYSList.AllowUserToAddRows = False
        Me.dgvKYSList.AllowUserToDeleteRows = False
        Me.dgvKYSList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvKYSList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvKYSList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle10.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle10.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle10.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle10.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle10.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKYSList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle10
        Me.dgvKYSList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKYSList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKYS_ID, Me.colKYS_MEI, Me.colKYS_MEI_KANA, Me.colKYS_KBN, Me.colUPDATETIME, Me.colKBN_MEI, Me.colRENRAKU})
        Me.dgvKYSList.EnableHeadersVisualStyles = False
        Me.dgvKYSList.Location = New System.Drawing.Point(25, 173)
        Me.dgvKYSList.MultiSelect = False
        Me.dgvKYSList.Name = "dgvKYSList"
        Me.dgvKYSList.ReadOnly = True
        Me.dgvKYSList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle11.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle11.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle11.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle11.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle11.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKYSList.RowHeadersDefaultCellStyle = DataGridViewCellStyle11
        Me.dgvKYSList.RowHeadersVisible = False
        Me.dgvKYSList.RowTemplate.Height = 25
        Me.dgvKYSList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKYSList.ShowCellToolTips = False
        Me.dgvKYSList.Size = New System.Drawing.Size(725, 224)
        Me.dgvKYSList.TabIndex = 4
        Me.dgvKYSList.TabStop = False
        '
        'colKYS_ID
        '
        Me.colKYS_ID.DataPropertyName = "KYS_ID"
        Me.colKYS_ID.Frozen = True
        Me.colKYS_ID.HeaderText = "契約者ID"
        Me.colKYS_ID.MaxInputLength = 9
        Me.colKYS_ID.Name = "colKYS_ID"
        Me.colKYS_ID.ReadOnly = True
        Me.colKYS_ID.Width = 170
        '
        'colKYS_MEI
        '
        Me.colKYS_MEI.DataPropertyName = "KYS_MEI"
        Me.colKYS_MEI.HeaderText = "契約者名"
        Me.colKYS_MEI.MaxInputLength = 200
        Me.colKYS_MEI.Name = "colKYS_MEI"
        Me.colKYS_MEI.ReadOnly = True
        Me.colKYS_MEI.Width = 266
        '
        'colKYS_MEI_KANA
        '
        Me.colKYS_MEI_KANA.DataPropertyName = "KYS_MEI_KANA"
        Me.colKYS_MEI_KANA.HeaderText = "契約者名カナ"
        Me.colKYS_MEI_KANA.MaxInputLength = 200
        Me.colKYS_MEI_KANA.Name = "colKYS_MEI_KANA"
        Me.colKYS_MEI_KANA.ReadOnly = True
        Me.colKYS_MEI_KANA.Width = 270
        '
        'colKYS_KBN
        '
        Me.colKYS_KBN.DataPropertyName = "KYS_KBN"
        Me.colKYS_KBN.HeaderText = "契約者区分"
        Me.colKYS_KBN.MaxInputLength = 2
        Me.colKYS_KBN.Name = "colKYS_KBN"
        Me.colKYS_KBN.ReadOnly = True
        Me.colKYS_KBN.Visible = False
        '
        'colUPDATETIME
        '
        Me.colUPDATETIME.DataPropertyName = "UPDATETIME"
        Me.colUPDATETIME.HeaderText = "更新時間"
        Me.colUPDATETIME.MaxInputLength = 50
        Me.colUPDATETIME.Name = "colUPDATETIME"
        Me.colUPDATETIME.ReadOnly = True
        Me.colUPDATETIME.Visible = False
        '
        'colKBN_MEI
        '
        Me.colKBN_MEI.DataPropertyName = "KBN_MEI"
        Me.colKBN_MEI.HeaderText = "区分名"
        Me.colKBN_MEI.MaxInputLength = 100
        Me.colKBN_MEI.Name = "colKBN_MEI"
        Me.colKBN_MEI.ReadOnly = True
        Me.colKBN_MEI.Visible = False
        '
        'colRENRAKU
        '
        Me.colRENRAKU.DataPropertyName = "RENRAKU"
        Me.colRENRAKU.HeaderText = "連絡先"
        Me.colRENRAKU.MaxInputLength = 100
        Me.colRENRAKU.Name = "colRENRAKU"
        Me.colRENRAKU.ReadOnly = True
        Me.colRENRAKU.Visible = False
        '
        'lblKysID
        '
        Me.lblKysID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKysID.Location = New System.Drawing.Point(25, 64)
        Me.lblKysID.Name = "lblKysID"
        Me.lblKysID.Size = New System.Drawing.Size(63, 27)
        Me.lblKysID.TabIndex = 0
        Me.lblKysID.Text = "契約者ID"
        Me.lblKysID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKYSMei
        '
        Me.lblKYSMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKYSMei.Location = New System.Drawing.Point(25, 97)
        Me.lblKYSMei.Name = "lblKYSMei"
        Me.lblKYSMei.Size = New System.Drawing.Size(61, 27)
        Me.lblKYSMei.TabIndex = 1
        Me.lblKYSMei.Text = "契約者名"
        Me.lblKYSMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKYSMeiKana
        '
        Me.lblKYSMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKYSMeiKana.Location = New System.Drawing.Point(25, 130)
        Me.lblKYSMeiKana.Name = "lblKYSMeiKana"
        Me.lblKYSMeiKana.Size = New System.Drawing.Size(87, 27)
        Me.lblKYSMeiKana.TabIndex = 2
        Me.lblKYSMeiKana.Text = "契約者名カナ"
        Me.lblKYSMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(134, 64)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 0
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKYS_MEI
        '
        Me.txtKYS_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtKYS_MEI.Location = New System.Drawing.Point(134, 97)
        Me.txtKYS_MEI.MaxLength = 100
        Me.txtKYS_MEI.Name = "txtKYS_MEI"
        Me.txtKYS_MEI.Size = New System.Drawing.Size(200, 27)
        Me.txtKYS_MEI.TabIndex = 1
        '
        'txtKYS_MEI_KANA
        '
        Me.txtKYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKYS_MEI_KANA.Location = New System.Drawing.Point(134, 130)
        Me.txtKYS_MEI_KANA.MaxLength = 100
        Me.txtKYS_MEI_KANA.Name = "txtKYS_MEI_KANA"
        Me.txtKYS_MEI_KANA.Size = New System.Drawing.Size(200, 27)
        Me.txtKYS_MEI_KANA.TabIndex = 2
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(139, 19)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 16
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'frmKYSList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 481)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.txtKYS_MEI_KANA)
        Me.Controls.Add(Me.txtKYS_MEI)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.lblKYSMeiKana)
        Me.Controls.Add(Me.lblKYSMei)
        Me.Controls.Add(Me.lblKysID)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.dgvKYSList)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKYSList"
        Me.Text = "契約者一覧"
        Me.pnlBottom.ResumeLayout(False)
        CType(Me.dgvKYSList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As System.Windows.Forms.Button
    Friend WithEvents btnClear As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents pnlBottom As System.Windows.Forms.Panel
    Friend WithEvents btnDel As System.Windows.Forms.Button
    Friend WithEvents btnUpd As System.Windows.Forms.Button
    Friend WithEvents btnIns As System.Windows.Forms.Button
    Friend WithEvents dgvKYSList As System.Windows.Forms.DataGridView
    Friend WithEvents lblKysID As System.Windows.Forms.Label
    Friend WithEvents lblKYSMei As System.Windows.Forms.Label
    Friend WithEvents lblKYSMeiKana As System.Windows.Forms.Label
    Friend WithEvents txtKYS_ID As System.Windows.Forms.TextBox
    Friend WithEvents txtKYS_MEI As System.Windows.Forms.TextBox
    Friend WithEvents txtKYS_MEI_KANA As System.Windows.Forms.TextBox
    Friend WithEvents colKYS_ID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKYS_MEI_KANA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKYS_KBN As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colKBN_MEI As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colRENRAKU As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents lblRow As System.Windows.Forms.Label
End Class
