<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmCsvMakeSeikyuMSelect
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnkaizyo = New System.Windows.Forms.Button()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.lblSeikyusaki = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.dgvSeikyuMList = New System.Windows.Forms.DataGridView()
        Me.lblSeikyu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.lblSeikyuCount = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTarget = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSEIKYU_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.col_hid_SEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSeikyuMList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnkaizyo
        '
        Me.btnkaizyo.Location = New System.Drawing.Point(123, 175)
        Me.btnkaizyo.Name = "btnkaizyo"
        Me.btnkaizyo.Size = New System.Drawing.Size(90, 30)
        Me.btnkaizyo.TabIndex = 3
        Me.btnkaizyo.TabStop = False
        Me.btnkaizyo.Text = "全解除"
        Me.btnkaizyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnkaizyo.UseVisualStyleBackColor = True
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(27, 175)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 2
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'lblSeikyusaki
        '
        Me.lblSeikyusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki.Location = New System.Drawing.Point(202, 96)
        Me.lblSeikyusaki.Name = "lblSeikyusaki"
        Me.lblSeikyusaki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki.Size = New System.Drawing.Size(460, 27)
        Me.lblSeikyusaki.TabIndex = 7
        Me.lblSeikyusaki.Text = "請求先名"
        Me.lblSeikyusaki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(27, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 27)
        Me.Label1.TabIndex = 11
        Me.Label1.Text = "請求先"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYUSAKI_ID
        '
        Me.txtSEIKYUSAKI_ID.Enabled = False
        Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(96, 96)
        Me.txtSEIKYUSAKI_ID.MaxLength = 9
        Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        Me.txtSEIKYUSAKI_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYUSAKI_ID.TabIndex = 6
        Me.txtSEIKYUSAKI_ID.TabStop = False
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(638, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 0
        Me.btnExc.Text = "決定"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(759, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 2
        Me.btnEnd.Text = "取消"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'dgvSeikyuMList
        '
        Me.dgvSeikyuMList.AllowUserToAddRows = False
        Me.dgvSeikyuMList.AllowUserToDeleteRows = False
        Me.dgvSeikyuMList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSeikyuMList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvSeikyuMList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSeikyuMList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuMList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSEIKYU_MONTH, Me.colTarget, Me.colSEIKYU_ITEM_MEI, Me.colSEIKYU_GAKU, Me.colSEIKYUSAKI_ID, Me.colSEIKYU_ID, Me.colSEQ_NO, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colNYUKIN_ITEM, Me.col_hid_SEIKYU_MONTH})
        Me.dgvSeikyuMList.EnableHeadersVisualStyles = False
        Me.dgvSeikyuMList.Location = New System.Drawing.Point(27, 207)
        Me.dgvSeikyuMList.Name = "dgvSeikyuMList"
        Me.dgvSeikyuMList.RowHeadersVisible = False
        Me.dgvSeikyuMList.RowHeadersWidth = 51
        Me.dgvSeikyuMList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSeikyuMList.RowTemplate.Height = 25
        Me.dgvSeikyuMList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuMList.Size = New System.Drawing.Size(837, 355)
        Me.dgvSeikyuMList.TabIndex = 5
        Me.dgvSeikyuMList.TabStop = False
        '
        'lblSeikyu_Gaku_Gokei
        '
        Me.lblSeikyu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_Gaku_Gokei.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSeikyu_Gaku_Gokei.Location = New System.Drawing.Point(717, 183)
        Me.lblSeikyu_Gaku_Gokei.Name = "lblSeikyu_Gaku_Gokei"
        Me.lblSeikyu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_Gaku_Gokei.Size = New System.Drawing.Size(126, 21)
        Me.lblSeikyu_Gaku_Gokei.TabIndex = 11
        Me.lblSeikyu_Gaku_Gokei.Text = "10,000,000,000"
        Me.lblSeikyu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeikyuCount
        '
        Me.lblSeikyuCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyuCount.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSeikyuCount.Location = New System.Drawing.Point(517, 183)
        Me.lblSeikyuCount.Name = "lblSeikyuCount"
        Me.lblSeikyuCount.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyuCount.Size = New System.Drawing.Size(73, 21)
        Me.lblSeikyuCount.TabIndex = 10
        Me.lblSeikyuCount.Text = "10"
        Me.lblSeikyuCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(474, 184)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(40, 20)
        Me.Label2.TabIndex = 12
        Me.Label2.Text = "件数"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(636, 184)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 20)
        Me.Label3.TabIndex = 13
        Me.Label3.Text = "請求額合計"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MaxInputLength = 100
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBUKKEN_MEI.Width = 270
        '
        'colROOM_NO
        '
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MaxInputLength = 100
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colROOM_NO.Width = 80
        '
        'colSEIKYU_MONTH
        '
        Me.colSEIKYU_MONTH.HeaderText = "請求月"
        Me.colSEIKYU_MONTH.MaxInputLength = 100
        Me.colSEIKYU_MONTH.MinimumWidth = 6
        Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
        Me.colSEIKYU_MONTH.ReadOnly = True
        Me.colSEIKYU_MONTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_MONTH.Width = 80
        '
        'colTarget
        '
        Me.colTarget.HeaderText = "対象"
        Me.colTarget.MinimumWidth = 6
        Me.colTarget.Name = "colTarget"
        Me.colTarget.Width = 60
        '
        'colSEIKYU_ITEM_MEI
        '
        Me.colSEIKYU_ITEM_MEI.HeaderText = "請求項目"
        Me.colSEIKYU_ITEM_MEI.MaxInputLength = 100
        Me.colSEIKYU_ITEM_MEI.MinimumWidth = 6
        Me.colSEIKYU_ITEM_MEI.Name = "colSEIKYU_ITEM_MEI"
        Me.colSEIKYU_ITEM_MEI.ReadOnly = True
        Me.colSEIKYU_ITEM_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_ITEM_MEI.Width = 200
        '
        'colSEIKYU_GAKU
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSEIKYU_GAKU.HeaderText = "請求額"
        Me.colSEIKYU_GAKU.MaxInputLength = 9
        Me.colSEIKYU_GAKU.MinimumWidth = 6
        Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
        Me.colSEIKYU_GAKU.ReadOnly = True
        Me.colSEIKYU_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_GAKU.Width = 125
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.MaxInputLength = 9
        Me.colSEIKYUSAKI_ID.MinimumWidth = 6
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYUSAKI_ID.Visible = False
        Me.colSEIKYUSAKI_ID.Width = 125
        '
        'colSEIKYU_ID
        '
        Me.colSEIKYU_ID.HeaderText = "請求ID"
        Me.colSEIKYU_ID.MaxInputLength = 9
        Me.colSEIKYU_ID.MinimumWidth = 6
        Me.colSEIKYU_ID.Name = "colSEIKYU_ID"
        Me.colSEIKYU_ID.ReadOnly = True
        Me.colSEIKYU_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEIKYU_ID.Visible = False
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.HeaderText = "連番"
        Me.colSEQ_NO.MaxInputLength = 9
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSEQ_NO.Visible = False
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.MaxInputLength = 9
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.Visible = False
        '
        'colROOM_ID
        '
        Me.colROOM_ID.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.MaxInputLength = 9
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.Visible = False
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.MaxInputLength = 100
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.Visible = False
        '
        'col_hid_SEIKYU_MONTH
        '
        Me.col_hid_SEIKYU_MONTH.HeaderText = "請求月(隠し項目)"
        Me.col_hid_SEIKYU_MONTH.MaxInputLength = 100
        Me.col_hid_SEIKYU_MONTH.Name = "col_hid_SEIKYU_MONTH"
        Me.col_hid_SEIKYU_MONTH.Visible = False
        '
        'frmCsvMakeSeikyuMSelect
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(894, 601)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSeikyuCount)
        Me.Controls.Add(Me.lblSeikyu_Gaku_Gokei)
        Me.Controls.Add(Me.dgvSeikyuMList)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnkaizyo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.lblSeikyusaki)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmCsvMakeSeikyuMSelect"
        Me.Text = "請求明細選択"
        CType(Me.dgvSeikyuMList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnkaizyo As Button
    Friend WithEvents btnSentaku As Button
    Friend WithEvents lblSeikyusaki As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSEIKYUSAKI_ID As TextBox
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents dgvSeikyuMList As DataGridView
    Friend WithEvents lblSeikyu_Gaku_Gokei As Label
    Friend WithEvents lblSeikyuCount As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colTarget As DataGridViewCheckBoxColumn
    Friend WithEvents colSEIKYU_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents col_hid_SEIKYU_MONTH As DataGridViewTextBoxColumn
End Class
