<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTransfer_kensaku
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
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFURIKAE_INFO_ID = New System.Windows.Forms.TextBox()
        Me.txtFURIKAE_INFO_MEI = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtITKS_CD = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtFURIKAE_INFO_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.dgvFurikaeList = New System.Windows.Forms.DataGridView()
        Me.colFURIKAE_INFO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colITKS_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvFurikaeList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(431, 13)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(557, 13)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 6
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
        Me.btnSearch.Location = New System.Drawing.Point(305, 13)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "口座振替ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFURIKAE_INFO_ID
        '
        Me.txtFURIKAE_INFO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFURIKAE_INFO_ID.Location = New System.Drawing.Point(155, 64)
        Me.txtFURIKAE_INFO_ID.MaxLength = 9
        Me.txtFURIKAE_INFO_ID.Name = "txtFURIKAE_INFO_ID"
        Me.txtFURIKAE_INFO_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtFURIKAE_INFO_ID.TabIndex = 0
        Me.txtFURIKAE_INFO_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFURIKAE_INFO_MEI
        '
        Me.txtFURIKAE_INFO_MEI.Location = New System.Drawing.Point(155, 97)
        Me.txtFURIKAE_INFO_MEI.MaxLength = 100
        Me.txtFURIKAE_INFO_MEI.Name = "txtFURIKAE_INFO_MEI"
        Me.txtFURIKAE_INFO_MEI.Size = New System.Drawing.Size(140, 27)
        Me.txtFURIKAE_INFO_MEI.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(74, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "口座振替名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtITKS_CD
        '
        Me.txtITKS_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtITKS_CD.Location = New System.Drawing.Point(155, 130)
        Me.txtITKS_CD.MaxLength = 20
        Me.txtITKS_CD.Name = "txtITKS_CD"
        Me.txtITKS_CD.Size = New System.Drawing.Size(140, 27)
        Me.txtITKS_CD.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 27)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "委託者コード"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(336, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 27)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "口座振替名カナ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFURIKAE_INFO_MEI_KANA
        '
        Me.txtFURIKAE_INFO_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtFURIKAE_INFO_MEI_KANA.Location = New System.Drawing.Point(477, 97)
        Me.txtFURIKAE_INFO_MEI_KANA.MaxLength = 100
        Me.txtFURIKAE_INFO_MEI_KANA.Name = "txtFURIKAE_INFO_MEI_KANA"
        Me.txtFURIKAE_INFO_MEI_KANA.Size = New System.Drawing.Size(140, 27)
        Me.txtFURIKAE_INFO_MEI_KANA.TabIndex = 2
        '
        'dgvFurikaeList
        '
        Me.dgvFurikaeList.AllowUserToAddRows = False
        Me.dgvFurikaeList.AllowUserToDeleteRows = False
        Me.dgvFurikaeList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvFurikaeList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvFurikaeList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle5
        Me.dgvFurikaeList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvFurikaeList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colFURIKAE_INFO_ID, Me.colFURIKAE_INFO_MEI, Me.colFURIKAE_INFO_MEI_KANA, Me.colITKS_CD})
        Me.dgvFurikaeList.EnableHeadersVisualStyles = False
        Me.dgvFurikaeList.Location = New System.Drawing.Point(25, 175)
        Me.dgvFurikaeList.Name = "dgvFurikaeList"
        Me.dgvFurikaeList.ReadOnly = True
        Me.dgvFurikaeList.RowHeadersVisible = False
        Me.dgvFurikaeList.RowHeadersWidth = 51
        Me.dgvFurikaeList.RowTemplate.Height = 25
        Me.dgvFurikaeList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvFurikaeList.Size = New System.Drawing.Size(635, 270)
        Me.dgvFurikaeList.TabIndex = 19
        Me.dgvFurikaeList.TabStop = False
        '
        'colFURIKAE_INFO_ID
        '
        Me.colFURIKAE_INFO_ID.DataPropertyName = "FURIKAE_INFO_ID"
        Me.colFURIKAE_INFO_ID.HeaderText = "口座振替ID"
        Me.colFURIKAE_INFO_ID.MinimumWidth = 6
        Me.colFURIKAE_INFO_ID.Name = "colFURIKAE_INFO_ID"
        Me.colFURIKAE_INFO_ID.ReadOnly = True
        Me.colFURIKAE_INFO_ID.Width = 110
        '
        'colFURIKAE_INFO_MEI
        '
        Me.colFURIKAE_INFO_MEI.DataPropertyName = "FURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.HeaderText = "口座振替名"
        Me.colFURIKAE_INFO_MEI.MinimumWidth = 6
        Me.colFURIKAE_INFO_MEI.Name = "colFURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_MEI.ReadOnly = True
        Me.colFURIKAE_INFO_MEI.Width = 174
        '
        'colFURIKAE_INFO_MEI_KANA
        '
        Me.colFURIKAE_INFO_MEI_KANA.DataPropertyName = "FURIKAE_INFO_MEI_KANA"
        Me.colFURIKAE_INFO_MEI_KANA.HeaderText = "口座振替名カナ"
        Me.colFURIKAE_INFO_MEI_KANA.MinimumWidth = 6
        Me.colFURIKAE_INFO_MEI_KANA.Name = "colFURIKAE_INFO_MEI_KANA"
        Me.colFURIKAE_INFO_MEI_KANA.ReadOnly = True
        Me.colFURIKAE_INFO_MEI_KANA.Width = 193
        '
        'colITKS_CD
        '
        Me.colITKS_CD.DataPropertyName = "ITKS_CD"
        Me.colITKS_CD.HeaderText = "委託者コード"
        Me.colITKS_CD.MinimumWidth = 6
        Me.colITKS_CD.Name = "colITKS_CD"
        Me.colITKS_CD.ReadOnly = True
        Me.colITKS_CD.Width = 140
        '
        'frmTransfer_kensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(684, 471)
        Me.Controls.Add(Me.dgvFurikaeList)
        Me.Controls.Add(Me.txtFURIKAE_INFO_MEI_KANA)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtITKS_CD)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtFURIKAE_INFO_MEI)
        Me.Controls.Add(Me.txtFURIKAE_INFO_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmTransfer_kensaku"
        Me.Text = "口座振替検索"
        CType(Me.dgvFurikaeList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnClear As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFURIKAE_INFO_ID As TextBox
    Friend WithEvents txtFURIKAE_INFO_MEI As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtITKS_CD As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtFURIKAE_INFO_MEI_KANA As TextBox
    Friend WithEvents dgvFurikaeList As DataGridView
    Friend WithEvents colFURIKAE_INFO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colITKS_CD As DataGridViewTextBoxColumn
End Class
