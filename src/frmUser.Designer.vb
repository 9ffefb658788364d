<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUser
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
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.lblTantoshaID = New System.Windows.Forms.Label()
        Me.lblTantoshaMei = New System.Windows.Forms.Label()
        Me.lblTantoshaKana = New System.Windows.Forms.Label()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.dgvUserList = New System.Windows.Forms.DataGridView()
        Me.pnlBottom = New System.Windows.Forms.Panel()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.btnUserKensaku = New System.Windows.Forms.Button()
        Me.txtUSER_ID = New System.Windows.Forms.TextBox()
        Me.txtUSER_MEI = New System.Windows.Forms.TextBox()
        Me.txtUSER_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.colUSER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUSER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROLE_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUSER_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROLE_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colUPDATETIME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvUserList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBottom.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblTantoshaID
        '
        Me.lblTantoshaID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantoshaID.Location = New System.Drawing.Point(25, 64)
        Me.lblTantoshaID.Name = "lblTantoshaID"
        Me.lblTantoshaID.Size = New System.Drawing.Size(63, 27)
        Me.lblTantoshaID.TabIndex = 0
        Me.lblTantoshaID.Text = "担当者ID"
        Me.lblTantoshaID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoshaMei
        '
        Me.lblTantoshaMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantoshaMei.Location = New System.Drawing.Point(25, 97)
        Me.lblTantoshaMei.Name = "lblTantoshaMei"
        Me.lblTantoshaMei.Size = New System.Drawing.Size(61, 27)
        Me.lblTantoshaMei.TabIndex = 2
        Me.lblTantoshaMei.Text = "担当者名"
        Me.lblTantoshaMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTantoshaKana
        '
        Me.lblTantoshaKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantoshaKana.Location = New System.Drawing.Point(25, 130)
        Me.lblTantoshaKana.Name = "lblTantoshaKana"
        Me.lblTantoshaKana.Size = New System.Drawing.Size(48, 27)
        Me.lblTantoshaKana.TabIndex = 3
        Me.lblTantoshaKana.Text = "カナ名"
        Me.lblTantoshaKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(620, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 7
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
        Me.btnSearch.Location = New System.Drawing.Point(242, 13)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 4
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(368, 13)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(494, 13)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 6
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'dgvUserList
        '
        Me.dgvUserList.AllowUserToAddRows = False
        Me.dgvUserList.AllowUserToDeleteRows = False
        Me.dgvUserList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvUserList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvUserList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle12.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle12.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvUserList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.dgvUserList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvUserList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colUSER_ID, Me.colUSER_MEI, Me.colROLE_MEI, Me.colUSER_MEI_KANA, Me.colROLE_ID, Me.colUPDATETIME})
        Me.dgvUserList.EnableHeadersVisualStyles = False
        Me.dgvUserList.Location = New System.Drawing.Point(25, 176)
        Me.dgvUserList.MultiSelect = False
        Me.dgvUserList.Name = "dgvUserList"
        Me.dgvUserList.ReadOnly = True
        Me.dgvUserList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle13.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvUserList.RowHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvUserList.RowHeadersVisible = False
        Me.dgvUserList.RowTemplate.Height = 25
        Me.dgvUserList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUserList.ShowCellToolTips = False
        Me.dgvUserList.Size = New System.Drawing.Size(700, 224)
        Me.dgvUserList.TabIndex = 10
        Me.dgvUserList.TabStop = False
        '
        'pnlBottom
        '
        Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlBottom.Controls.Add(Me.btnDel)
        Me.pnlBottom.Controls.Add(Me.btnUpd)
        Me.pnlBottom.Controls.Add(Me.btnIns)
        Me.pnlBottom.Location = New System.Drawing.Point(25, 404)
        Me.pnlBottom.Name = "pnlBottom"
        Me.pnlBottom.Size = New System.Drawing.Size(714, 65)
        Me.pnlBottom.TabIndex = 8
        Me.pnlBottom.TabStop = True
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(595, 17)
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
        Me.btnUpd.Location = New System.Drawing.Point(469, 17)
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
        Me.btnIns.Location = New System.Drawing.Point(343, 17)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 0
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'btnUserKensaku
        '
        Me.btnUserKensaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUserKensaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUserKensaku.Location = New System.Drawing.Point(318, 64)
        Me.btnUserKensaku.Name = "btnUserKensaku"
        Me.btnUserKensaku.Size = New System.Drawing.Size(27, 27)
        Me.btnUserKensaku.TabIndex = 1
        Me.btnUserKensaku.Text = "🔍"
        Me.btnUserKensaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUserKensaku.UseVisualStyleBackColor = True
        '
        'txtUSER_ID
        '
        Me.txtUSER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUSER_ID.Location = New System.Drawing.Point(145, 64)
        Me.txtUSER_ID.MaxLength = 20
        Me.txtUSER_ID.Name = "txtUSER_ID"
        Me.txtUSER_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_ID.Size = New System.Drawing.Size(167, 27)
        Me.txtUSER_ID.TabIndex = 0
        '
        'txtUSER_MEI
        '
        Me.txtUSER_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtUSER_MEI.Location = New System.Drawing.Point(145, 97)
        Me.txtUSER_MEI.MaxLength = 40
        Me.txtUSER_MEI.Name = "txtUSER_MEI"
        Me.txtUSER_MEI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_MEI.Size = New System.Drawing.Size(200, 27)
        Me.txtUSER_MEI.TabIndex = 2
        '
        'txtUSER_MEI_KANA
        '
        Me.txtUSER_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtUSER_MEI_KANA.Location = New System.Drawing.Point(145, 130)
        Me.txtUSER_MEI_KANA.MaxLength = 40
        Me.txtUSER_MEI_KANA.Name = "txtUSER_MEI_KANA"
        Me.txtUSER_MEI_KANA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_MEI_KANA.Size = New System.Drawing.Size(200, 27)
        Me.txtUSER_MEI_KANA.TabIndex = 3
        '
        'lblRow
        '
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(160, 19)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 25
        Me.lblRow.Visible = False
        '
        'colUSER_ID
        '
        Me.colUSER_ID.DataPropertyName = "USER_ID"
        Me.colUSER_ID.Frozen = True
        Me.colUSER_ID.HeaderText = "担当者ID"
        Me.colUSER_ID.Name = "colUSER_ID"
        Me.colUSER_ID.ReadOnly = True
        Me.colUSER_ID.Width = 170
        '
        'colUSER_MEI
        '
        Me.colUSER_MEI.DataPropertyName = "USER_MEI"
        Me.colUSER_MEI.HeaderText = "担当者名"
        Me.colUSER_MEI.Name = "colUSER_MEI"
        Me.colUSER_MEI.ReadOnly = True
        Me.colUSER_MEI.Width = 220
        '
        'colROLE_MEI
        '
        Me.colROLE_MEI.DataPropertyName = "ROLE_MEI"
        Me.colROLE_MEI.HeaderText = "操作権限名"
        Me.colROLE_MEI.Name = "colROLE_MEI"
        Me.colROLE_MEI.ReadOnly = True
        Me.colROLE_MEI.Width = 292
        '
        'colUSER_MEI_KANA
        '
        Me.colUSER_MEI_KANA.DataPropertyName = "USER_MEI_KANA"
        Me.colUSER_MEI_KANA.HeaderText = "カナ名"
        Me.colUSER_MEI_KANA.Name = "colUSER_MEI_KANA"
        Me.colUSER_MEI_KANA.ReadOnly = True
        Me.colUSER_MEI_KANA.Visible = False
        '
        'colROLE_ID
        '
        Me.colROLE_ID.DataPropertyName = "ROLE_ID"
        Me.colROLE_ID.HeaderText = "操作権限ID"
        Me.colROLE_ID.Name = "colROLE_ID"
        Me.colROLE_ID.ReadOnly = True
        Me.colROLE_ID.Visible = False
        '
        'colUPDATETIME
        '
        Me.colUPDATETIME.DataPropertyName = "UPDATETIME"
        Me.colUPDATETIME.HeaderText = "更新時間"
        Me.colUPDATETIME.Name = "colUPDATETIME"
        Me.colUPDATETIME.ReadOnly = True
        Me.colUPDATETIME.Visible = False
        '
        'frmUser
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(769, 481)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.txtUSER_MEI_KANA)
        Me.Controls.Add(Me.txtUSER_MEI)
        Me.Controls.Add(Me.txtUSER_ID)
        Me.Controls.Add(Me.btnUserKensaku)
        Me.Controls.Add(Me.pnlBottom)
        Me.Controls.Add(Me.dgvUserList)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.lblTantoshaKana)
        Me.Controls.Add(Me.lblTantoshaMei)
        Me.Controls.Add(Me.lblTantoshaID)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmUser"
        Me.Text = "ユーザ一覧"
        CType(Me.dgvUserList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBottom.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblTantoshaID As Label
    Friend WithEvents lblTantoshaMei As Label
    Friend WithEvents lblTantoshaKana As Label
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnCsv As Button
    Friend WithEvents dgvUserList As DataGridView
    Friend WithEvents pnlBottom As Panel
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents btnUserKensaku As Button
    Friend WithEvents txtUSER_ID As TextBox
    Friend WithEvents txtUSER_MEI As TextBox
    Friend WithEvents txtUSER_MEI_KANA As TextBox
    Friend WithEvents colUSER_ID As DataGridViewTextBoxColumn
    Friend WithEvents colUSER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROLE_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colUSER_MEI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colROLE_ID As DataGridViewTextBoxColumn
    Friend WithEvents colUPDATETIME As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
End Class
