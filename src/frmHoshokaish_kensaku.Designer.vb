<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHoshokaish_kensaku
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_ID = New System.Windows.Forms.TextBox()
        Me.txtHOSHO_GYS_MEI = New System.Windows.Forms.TextBox()
        Me.txtHOSHO_GYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.dgvHoshoGysList = New System.Windows.Forms.DataGridView()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.colHOSHO_GYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvHoshoGysList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "保証会社ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "業者名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(318, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "業者名カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_ID
        '
        Me.txtHOSHO_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHOSHO_GYS_ID.Location = New System.Drawing.Point(135, 64)
        Me.txtHOSHO_GYS_ID.MaxLength = 9
        Me.txtHOSHO_GYS_ID.Name = "txtHOSHO_GYS_ID"
        Me.txtHOSHO_GYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtHOSHO_GYS_ID.TabIndex = 0
        Me.txtHOSHO_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtHOSHO_GYS_MEI
        '
        Me.txtHOSHO_GYS_MEI.Location = New System.Drawing.Point(135, 97)
        Me.txtHOSHO_GYS_MEI.MaxLength = 100
        Me.txtHOSHO_GYS_MEI.Name = "txtHOSHO_GYS_MEI"
        Me.txtHOSHO_GYS_MEI.Size = New System.Drawing.Size(150, 27)
        Me.txtHOSHO_GYS_MEI.TabIndex = 1
        '
        'txtHOSHO_GYS_MEI_KANA
        '
        Me.txtHOSHO_GYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtHOSHO_GYS_MEI_KANA.Location = New System.Drawing.Point(425, 97)
        Me.txtHOSHO_GYS_MEI_KANA.MaxLength = 100
        Me.txtHOSHO_GYS_MEI_KANA.Name = "txtHOSHO_GYS_MEI_KANA"
        Me.txtHOSHO_GYS_MEI_KANA.Size = New System.Drawing.Size(150, 27)
        Me.txtHOSHO_GYS_MEI_KANA.TabIndex = 2
        '
        'dgvHoshoGysList
        '
        Me.dgvHoshoGysList.AllowUserToAddRows = False
        Me.dgvHoshoGysList.AllowUserToDeleteRows = False
        Me.dgvHoshoGysList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvHoshoGysList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHoshoGysList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHoshoGysList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHoshoGysList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHOSHO_GYS_ID, Me.colHOSHO_GYS_MEI, Me.colHOSHO_GYS_MEI_KANA})
        Me.dgvHoshoGysList.EnableHeadersVisualStyles = False
        Me.dgvHoshoGysList.Location = New System.Drawing.Point(25, 144)
        Me.dgvHoshoGysList.Name = "dgvHoshoGysList"
        Me.dgvHoshoGysList.ReadOnly = True
        Me.dgvHoshoGysList.RowHeadersVisible = False
        Me.dgvHoshoGysList.RowHeadersWidth = 51
        Me.dgvHoshoGysList.RowTemplate.Height = 25
        Me.dgvHoshoGysList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHoshoGysList.Size = New System.Drawing.Size(637, 300)
        Me.dgvHoshoGysList.TabIndex = 99
        Me.dgvHoshoGysList.TabStop = False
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
        'colHOSHO_GYS_ID
        '
        Me.colHOSHO_GYS_ID.DataPropertyName = "HOSHO_GYS_ID"
        Me.colHOSHO_GYS_ID.HeaderText = "保証会社ID"
        Me.colHOSHO_GYS_ID.MinimumWidth = 6
        Me.colHOSHO_GYS_ID.Name = "colHOSHO_GYS_ID"
        Me.colHOSHO_GYS_ID.ReadOnly = True
        Me.colHOSHO_GYS_ID.Width = 120
        '
        'colHOSHO_GYS_MEI
        '
        Me.colHOSHO_GYS_MEI.DataPropertyName = "HOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.HeaderText = "業者名"
        Me.colHOSHO_GYS_MEI.MinimumWidth = 6
        Me.colHOSHO_GYS_MEI.Name = "colHOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.ReadOnly = True
        Me.colHOSHO_GYS_MEI.Width = 228
        '
        'colHOSHO_GYS_MEI_KANA
        '
        Me.colHOSHO_GYS_MEI_KANA.DataPropertyName = "HOSHO_GYS_MEI_KANA"
        Me.colHOSHO_GYS_MEI_KANA.HeaderText = "業者名カナ"
        Me.colHOSHO_GYS_MEI_KANA.MinimumWidth = 6
        Me.colHOSHO_GYS_MEI_KANA.Name = "colHOSHO_GYS_MEI_KANA"
        Me.colHOSHO_GYS_MEI_KANA.ReadOnly = True
        Me.colHOSHO_GYS_MEI_KANA.Width = 270
        '
        'frmHoshokaish_kensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(684, 461)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.dgvHoshoGysList)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI_KANA)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI)
        Me.Controls.Add(Me.txtHOSHO_GYS_ID)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 2, 3, 2)
        Me.Name = "frmHoshokaish_kensaku"
        Me.Text = "保証会社検索"
        CType(Me.dgvHoshoGysList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHOSHO_GYS_ID As TextBox
    Friend WithEvents txtHOSHO_GYS_MEI As TextBox
    Friend WithEvents txtHOSHO_GYS_MEI_KANA As TextBox
    Friend WithEvents dgvHoshoGysList As DataGridView
    Friend WithEvents btnClear As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents colHOSHO_GYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_MEI_KANA As DataGridViewTextBoxColumn
End Class
