<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmHoshoGYS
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
        Me.lblRow = New System.Windows.Forms.Label()
        Me.dgvHoshoGYSList = New System.Windows.Forms.DataGridView()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_MEI = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_ID = New System.Windows.Forms.TextBox()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.colHOSHO_GYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvHoshoGYSList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(129, 20)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 50
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'dgvHoshoGYSList
        '
        Me.dgvHoshoGYSList.AllowUserToAddRows = False
        Me.dgvHoshoGYSList.AllowUserToDeleteRows = False
        Me.dgvHoshoGYSList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvHoshoGYSList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvHoshoGYSList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvHoshoGYSList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHoshoGYSList.ColumnHeadersHeight = 25
        Me.dgvHoshoGYSList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvHoshoGYSList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colHOSHO_GYS_ID, Me.colHOSHO_GYS_MEI, Me.colHOSHO_GYS_MEI_KANA, Me.colUPDATETIME})
        Me.dgvHoshoGYSList.EnableHeadersVisualStyles = False
        Me.dgvHoshoGYSList.Location = New System.Drawing.Point(24, 169)
        Me.dgvHoshoGYSList.MultiSelect = False
        Me.dgvHoshoGYSList.Name = "dgvHoshoGYSList"
        Me.dgvHoshoGYSList.ReadOnly = True
        Me.dgvHoshoGYSList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvHoshoGYSList.RowHeadersVisible = False
        Me.dgvHoshoGYSList.RowHeadersWidth = 51
        Me.dgvHoshoGYSList.RowTemplate.Height = 25
        Me.dgvHoshoGYSList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHoshoGYSList.ShowCellToolTips = False
        Me.dgvHoshoGYSList.Size = New System.Drawing.Size(735, 248)
        Me.dgvHoshoGYSList.TabIndex = 10
        Me.dgvHoshoGYSList.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 125)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(94, 27)
        Me.Label3.TabIndex = 40
        Me.Label3.Text = "業者名カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_MEI_KANA
        '
        Me.txtHOSHO_GYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtHOSHO_GYS_MEI_KANA.Location = New System.Drawing.Point(124, 125)
        Me.txtHOSHO_GYS_MEI_KANA.MaxLength = 100
        Me.txtHOSHO_GYS_MEI_KANA.Name = "txtHOSHO_GYS_MEI_KANA"
        Me.txtHOSHO_GYS_MEI_KANA.Size = New System.Drawing.Size(300, 27)
        Me.txtHOSHO_GYS_MEI_KANA.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(24, 92)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(94, 27)
        Me.Label2.TabIndex = 38
        Me.Label2.Text = "業者名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_MEI
        '
        Me.txtHOSHO_GYS_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtHOSHO_GYS_MEI.Location = New System.Drawing.Point(124, 92)
        Me.txtHOSHO_GYS_MEI.MaxLength = 100
        Me.txtHOSHO_GYS_MEI.Name = "txtHOSHO_GYS_MEI"
        Me.txtHOSHO_GYS_MEI.Size = New System.Drawing.Size(300, 27)
        Me.txtHOSHO_GYS_MEI.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(24, 59)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(94, 27)
        Me.Label1.TabIndex = 36
        Me.Label1.Text = "保証会社ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_ID
        '
        Me.txtHOSHO_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHOSHO_GYS_ID.Location = New System.Drawing.Point(124, 59)
        Me.txtHOSHO_GYS_ID.MaxLength = 9
        Me.txtHOSHO_GYS_ID.Name = "txtHOSHO_GYS_ID"
        Me.txtHOSHO_GYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtHOSHO_GYS_ID.TabIndex = 0
        Me.txtHOSHO_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(530, 14)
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
        Me.btnClear.Location = New System.Drawing.Point(404, 14)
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
        Me.btnSearch.Location = New System.Drawing.Point(278, 14)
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
        Me.btnEnd.Location = New System.Drawing.Point(656, 14)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 6
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(404, 431)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 7
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(530, 431)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 8
        Me.btnUpd.Text = "修正"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(656, 431)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 9
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'colHOSHO_GYS_ID
        '
        Me.colHOSHO_GYS_ID.DataPropertyName = "HOSHO_GYS_ID"
        Me.colHOSHO_GYS_ID.Frozen = True
        Me.colHOSHO_GYS_ID.HeaderText = "保証会社ID"
        Me.colHOSHO_GYS_ID.MinimumWidth = 6
        Me.colHOSHO_GYS_ID.Name = "colHOSHO_GYS_ID"
        Me.colHOSHO_GYS_ID.ReadOnly = True
        Me.colHOSHO_GYS_ID.Width = 110
        '
        'colHOSHO_GYS_MEI
        '
        Me.colHOSHO_GYS_MEI.DataPropertyName = "HOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.HeaderText = "業者名"
        Me.colHOSHO_GYS_MEI.MinimumWidth = 6
        Me.colHOSHO_GYS_MEI.Name = "colHOSHO_GYS_MEI"
        Me.colHOSHO_GYS_MEI.ReadOnly = True
        Me.colHOSHO_GYS_MEI.Width = 310
        '
        'colHOSHO_GYS_MEI_KANA
        '
        Me.colHOSHO_GYS_MEI_KANA.DataPropertyName = "HOSHO_GYS_MEI_KANA"
        Me.colHOSHO_GYS_MEI_KANA.HeaderText = "業者名カナ"
        Me.colHOSHO_GYS_MEI_KANA.MinimumWidth = 6
        Me.colHOSHO_GYS_MEI_KANA.Name = "colHOSHO_GYS_MEI_KANA"
        Me.colHOSHO_GYS_MEI_KANA.ReadOnly = True
        Me.colHOSHO_GYS_MEI_KANA.Width = 296
        '
        'colUPDATETIME
        '
        Me.colUPDATETIME.DataPropertyName = "UPDATETIME"
        Me.colUPDATETIME.HeaderText = "更新時間"
        Me.colUPDATETIME.MinimumWidth = 6
        Me.colUPDATETIME.Name = "colUPDATETIME"
        Me.colUPDATETIME.ReadOnly = True
        Me.colUPDATETIME.Visible = False
        Me.colUPDATETIME.Width = 125
        '
        'frmHoshoGYS
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 481)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.dgvHoshoGYSList)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI_KANA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHOSHO_GYS_ID)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmHoshoGYS"
        Me.Text = "保証会社一覧"
        CType(Me.dgvHoshoGYSList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents lblRow As Label
    Friend WithEvents dgvHoshoGYSList As DataGridView
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHOSHO_GYS_MEI_KANA As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtHOSHO_GYS_MEI As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHOSHO_GYS_ID As TextBox
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnDel As Button
    Friend WithEvents colHOSHO_GYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As DataGridViewTextBoxColumn
End Class
