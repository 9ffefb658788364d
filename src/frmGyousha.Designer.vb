<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmGyousha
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
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtKANREN_GYS_ID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKANREN_GYS_MEI = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKANREN_GYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.dgvGyoushaList = New System.Windows.Forms.DataGridView()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.colKANREN_GYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKANREN_GYS_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKANREN_GYS_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvGyoushaList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(531, 12)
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
        Me.btnClear.Location = New System.Drawing.Point(405, 12)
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
        Me.btnSearch.Location = New System.Drawing.Point(279, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(657, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 6
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtKANREN_GYS_ID
        '
        Me.txtKANREN_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKANREN_GYS_ID.Location = New System.Drawing.Point(125, 57)
        Me.txtKANREN_GYS_ID.MaxLength = 9
        Me.txtKANREN_GYS_ID.Name = "txtKANREN_GYS_ID"
        Me.txtKANREN_GYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKANREN_GYS_ID.TabIndex = 0
        Me.txtKANREN_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 57)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "業者ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKANREN_GYS_MEI
        '
        Me.txtKANREN_GYS_MEI.Location = New System.Drawing.Point(125, 90)
        Me.txtKANREN_GYS_MEI.MaxLength = 100
        Me.txtKANREN_GYS_MEI.Name = "txtKANREN_GYS_MEI"
        Me.txtKANREN_GYS_MEI.Size = New System.Drawing.Size(170, 27)
        Me.txtKANREN_GYS_MEI.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 90)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "業者名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKANREN_GYS_MEI_KANA
        '
        Me.txtKANREN_GYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKANREN_GYS_MEI_KANA.Location = New System.Drawing.Point(125, 123)
        Me.txtKANREN_GYS_MEI_KANA.MaxLength = 100
        Me.txtKANREN_GYS_MEI_KANA.Name = "txtKANREN_GYS_MEI_KANA"
        Me.txtKANREN_GYS_MEI_KANA.Size = New System.Drawing.Size(170, 27)
        Me.txtKANREN_GYS_MEI_KANA.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 123)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "業者カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(657, 429)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 9
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(531, 429)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 8
        Me.btnUpd.Text = "修正"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(405, 429)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 7
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'dgvGyoushaList
        '
        Me.dgvGyoushaList.AllowUserToAddRows = False
        Me.dgvGyoushaList.AllowUserToDeleteRows = False
        Me.dgvGyoushaList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvGyoushaList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvGyoushaList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGyoushaList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvGyoushaList.ColumnHeadersHeight = 25
        Me.dgvGyoushaList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvGyoushaList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKANREN_GYS_ID, Me.colKANREN_GYS_MEI, Me.colKANREN_GYS_MEI_KANA, Me.colTANTO_MEI, Me.colUPDATETIME})
        Me.dgvGyoushaList.EnableHeadersVisualStyles = False
        Me.dgvGyoushaList.Location = New System.Drawing.Point(25, 167)
        Me.dgvGyoushaList.MultiSelect = False
        Me.dgvGyoushaList.Name = "dgvGyoushaList"
        Me.dgvGyoushaList.ReadOnly = True
        Me.dgvGyoushaList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvGyoushaList.RowHeadersVisible = False
        Me.dgvGyoushaList.RowHeadersWidth = 51
        Me.dgvGyoushaList.RowTemplate.Height = 25
        Me.dgvGyoushaList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGyoushaList.ShowCellToolTips = False
        Me.dgvGyoushaList.Size = New System.Drawing.Size(735, 246)
        Me.dgvGyoushaList.TabIndex = 34
        Me.dgvGyoushaList.TabStop = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(130, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 35
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'colKANREN_GYS_ID
        '
        Me.colKANREN_GYS_ID.DataPropertyName = "KANREN_GYS_ID"
        Me.colKANREN_GYS_ID.Frozen = True
        Me.colKANREN_GYS_ID.HeaderText = "業者ID"
        Me.colKANREN_GYS_ID.MinimumWidth = 6
        Me.colKANREN_GYS_ID.Name = "colKANREN_GYS_ID"
        Me.colKANREN_GYS_ID.ReadOnly = True
        Me.colKANREN_GYS_ID.Width = 90
        '
        'colKANREN_GYS_MEI
        '
        Me.colKANREN_GYS_MEI.DataPropertyName = "KANREN_GYS_MEI"
        Me.colKANREN_GYS_MEI.HeaderText = "業者名"
        Me.colKANREN_GYS_MEI.MinimumWidth = 6
        Me.colKANREN_GYS_MEI.Name = "colKANREN_GYS_MEI"
        Me.colKANREN_GYS_MEI.ReadOnly = True
        Me.colKANREN_GYS_MEI.Width = 225
        '
        'colKANREN_GYS_MEI_KANA
        '
        Me.colKANREN_GYS_MEI_KANA.DataPropertyName = "KANREN_GYS_MEI_KANA"
        Me.colKANREN_GYS_MEI_KANA.HeaderText = "業者カナ"
        Me.colKANREN_GYS_MEI_KANA.MinimumWidth = 6
        Me.colKANREN_GYS_MEI_KANA.Name = "colKANREN_GYS_MEI_KANA"
        Me.colKANREN_GYS_MEI_KANA.ReadOnly = True
        Me.colKANREN_GYS_MEI_KANA.Width = 200
        '
        'colTANTO_MEI
        '
        Me.colTANTO_MEI.DataPropertyName = "TANTO_MEI"
        Me.colTANTO_MEI.HeaderText = "担当者"
        Me.colTANTO_MEI.MinimumWidth = 6
        Me.colTANTO_MEI.Name = "colTANTO_MEI"
        Me.colTANTO_MEI.ReadOnly = True
        Me.colTANTO_MEI.Width = 200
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
        'frmGyousha
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(784, 481)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.dgvGyoushaList)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtKANREN_GYS_MEI_KANA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtKANREN_GYS_MEI)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtKANREN_GYS_ID)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmGyousha"
        Me.Text = "関連業者一覧"
        CType(Me.dgvGyoushaList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtKANREN_GYS_ID As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtKANREN_GYS_MEI As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtKANREN_GYS_MEI_KANA As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents dgvGyoushaList As DataGridView
    Friend WithEvents colKANREN_GYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKANREN_GYS_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKANREN_GYS_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
End Class
