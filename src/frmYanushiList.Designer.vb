<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYanushiList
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
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtOWNER_MEI = New System.Windows.Forms.TextBox()
        Me.txtOWNER_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.dgvOWNERList = New System.Windows.Forms.DataGridView()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.colOWNER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvOWNERList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(461, 12)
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
        Me.btnClear.Location = New System.Drawing.Point(335, 12)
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
        Me.btnSearch.Location = New System.Drawing.Point(209, 12)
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
        Me.btnEnd.Location = New System.Drawing.Point(587, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 6
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "家主ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(120, 64)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 0
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "家主名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_MEI
        '
        Me.txtOWNER_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtOWNER_MEI.Location = New System.Drawing.Point(120, 97)
        Me.txtOWNER_MEI.MaxLength = 100
        Me.txtOWNER_MEI.Name = "txtOWNER_MEI"
        Me.txtOWNER_MEI.Size = New System.Drawing.Size(180, 27)
        Me.txtOWNER_MEI.TabIndex = 1
        '
        'txtOWNER_MEI_KANA
        '
        Me.txtOWNER_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtOWNER_MEI_KANA.Location = New System.Drawing.Point(120, 130)
        Me.txtOWNER_MEI_KANA.MaxLength = 100
        Me.txtOWNER_MEI_KANA.Name = "txtOWNER_MEI_KANA"
        Me.txtOWNER_MEI_KANA.Size = New System.Drawing.Size(180, 27)
        Me.txtOWNER_MEI_KANA.TabIndex = 2
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "家主カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvOWNERList
        '
        Me.dgvOWNERList.AllowUserToAddRows = False
        Me.dgvOWNERList.AllowUserToDeleteRows = False
        Me.dgvOWNERList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvOWNERList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvOWNERList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvOWNERList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvOWNERList.ColumnHeadersHeight = 25
        Me.dgvOWNERList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvOWNERList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colOWNER_ID, Me.colOWNER_MEI, Me.colOWNER_MEI_KANA, Me.colOWNER_KBN, Me.colUPDATETIME})
        Me.dgvOWNERList.EnableHeadersVisualStyles = False
        Me.dgvOWNERList.Location = New System.Drawing.Point(25, 177)
        Me.dgvOWNERList.MultiSelect = False
        Me.dgvOWNERList.Name = "dgvOWNERList"
        Me.dgvOWNERList.ReadOnly = True
        Me.dgvOWNERList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvOWNERList.RowHeadersVisible = False
        Me.dgvOWNERList.RowHeadersWidth = 51
        Me.dgvOWNERList.RowTemplate.Height = 25
        Me.dgvOWNERList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvOWNERList.ShowCellToolTips = False
        Me.dgvOWNERList.Size = New System.Drawing.Size(667, 203)
        Me.dgvOWNERList.TabIndex = 28
        Me.dgvOWNERList.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.btnDel)
        Me.pnlBottom.Controls.Add(Me.btnUpd)
        Me.pnlBottom.Controls.Add(Me.btnIns)
        Me.pnlBottom.Location = New System.Drawing.Point(55, 386)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(647, 65)
        Me.pnlBottom.TabIndex = 7
        Me.pnlBottom.TabStop = True
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(532, 15)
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
        Me.btnUpd.Location = New System.Drawing.Point(406, 15)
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
        Me.btnIns.Location = New System.Drawing.Point(280, 15)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 0
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(120, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 30
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'colOWNER_ID
        '
        Me.colOWNER_ID.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID.Frozen = True
        Me.colOWNER_ID.HeaderText = "家主ID"
        Me.colOWNER_ID.MaxInputLength = 9
        Me.colOWNER_ID.MinimumWidth = 6
        Me.colOWNER_ID.Name = "colOWNER_ID"
        Me.colOWNER_ID.ReadOnly = True
        Me.colOWNER_ID.Width = 125
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "家主名"
        Me.colOWNER_MEI.MaxInputLength = 100
        Me.colOWNER_MEI.MinimumWidth = 6
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 222
        '
        'colOWNER_MEI_KANA
        '
        Me.colOWNER_MEI_KANA.DataPropertyName = "OWNER_MEI_KANA"
        Me.colOWNER_MEI_KANA.HeaderText = "家主カナ"
        Me.colOWNER_MEI_KANA.MaxInputLength = 100
        Me.colOWNER_MEI_KANA.MinimumWidth = 6
        Me.colOWNER_MEI_KANA.Name = "colOWNER_MEI_KANA"
        Me.colOWNER_MEI_KANA.ReadOnly = True
        Me.colOWNER_MEI_KANA.Width = 302
        '
        'colOWNER_KBN
        '
        Me.colOWNER_KBN.DataPropertyName = "OWNER_KBN"
        Me.colOWNER_KBN.HeaderText = "家主区分"
        Me.colOWNER_KBN.MaxInputLength = 4
        Me.colOWNER_KBN.MinimumWidth = 6
        Me.colOWNER_KBN.Name = "colOWNER_KBN"
        Me.colOWNER_KBN.ReadOnly = True
        Me.colOWNER_KBN.Visible = False
        Me.colOWNER_KBN.Width = 125
        '
        'colUPDATETIME
        '
        Me.colUPDATETIME.DataPropertyName = "UPDATETIME"
        Me.colUPDATETIME.HeaderText = "更新時間"
        Me.colUPDATETIME.MaxInputLength = 50
        Me.colUPDATETIME.MinimumWidth = 6
        Me.colUPDATETIME.Name = "colUPDATETIME"
        Me.colUPDATETIME.ReadOnly = True
        Me.colUPDATETIME.Visible = False
        Me.colUPDATETIME.Width = 125
        '
        'frmYanushiList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(714, 461)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.dgvOWNERList)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtOWNER_MEI_KANA)
        Me.Controls.Add(Me.txtOWNER_MEI)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmYanushiList"
        Me.Text = "家主一覧"
        CType(Me.dgvOWNERList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtOWNER_ID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtOWNER_MEI As TextBox
    Friend WithEvents txtOWNER_MEI_KANA As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents dgvOWNERList As DataGridView
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents colOWNER_ID As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As DataGridViewTextBoxColumn
    Friend WithEvents colKBN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colRENRAKU As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
End Class
