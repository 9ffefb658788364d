<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSeikyuList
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
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtSeikyuhi_From = New REMS.NullableDateTimePicker2()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSeikyusaki = New System.Windows.Forms.TextBox()
        Me.txtSeikyuhi_To = New REMS.NullableDateTimePicker2()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSeikyusaki = New System.Windows.Forms.Button()
        Me.lblSeikyusaki = New System.Windows.Forms.Label()
        Me.dgvSeikyuList = New System.Windows.Forms.DataGridView()
        Me.colKBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakiId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakimei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuMonth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinItem = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuGaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTaxGaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinFlg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyushoHakkoFlg = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTaxKbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSeikyutsuki_To = New REMS.NullableDateTimePicker2()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtSeikyutsuki_From = New REMS.NullableDateTimePicker2()
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(924, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 8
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
        Me.btnClear.Location = New System.Drawing.Point(798, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 7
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
        Me.btnSearch.Location = New System.Drawing.Point(672, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 6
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
        Me.btnEnd.Location = New System.Drawing.Point(1050, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtSeikyuhi_From
        '
        Me.txtSeikyuhi_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuhi_From.Location = New System.Drawing.Point(120, 97)
        Me.txtSeikyuhi_From.Name = "txtSeikyuhi_From"
        Me.txtSeikyuhi_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuhi_From.TabIndex = 2
        Me.txtSeikyuhi_From.Value = Nothing
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 97)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "請求締日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 27)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "請求先ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyusaki
        '
        Me.txtSeikyusaki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeikyusaki.Location = New System.Drawing.Point(120, 130)
        Me.txtSeikyusaki.MaxLength = 9
        Me.txtSeikyusaki.Name = "txtSeikyusaki"
        Me.txtSeikyusaki.Size = New System.Drawing.Size(100, 27)
        Me.txtSeikyusaki.TabIndex = 4
        Me.txtSeikyusaki.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtSeikyuhi_To
        '
        Me.txtSeikyuhi_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyuhi_To.Location = New System.Drawing.Point(289, 97)
        Me.txtSeikyuhi_To.Name = "txtSeikyuhi_To"
        Me.txtSeikyuhi_To.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyuhi_To.TabIndex = 3
        Me.txtSeikyuhi_To.Value = Nothing
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(259, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(27, 27)
        Me.Label3.TabIndex = 3
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSeikyusaki
        '
        Me.btnSeikyusaki.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSeikyusaki.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyusaki.Location = New System.Drawing.Point(226, 130)
        Me.btnSeikyusaki.Name = "btnSeikyusaki"
        Me.btnSeikyusaki.Size = New System.Drawing.Size(27, 27)
        Me.btnSeikyusaki.TabIndex = 5
        Me.btnSeikyusaki.Text = "🔍"
        Me.btnSeikyusaki.UseVisualStyleBackColor = True
        '
        'lblSeikyusaki
        '
        Me.lblSeikyusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki.Location = New System.Drawing.Point(259, 130)
        Me.lblSeikyusaki.Name = "lblSeikyusaki"
        Me.lblSeikyusaki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki.Size = New System.Drawing.Size(460, 27)
        Me.lblSeikyusaki.TabIndex = 5
        Me.lblSeikyusaki.Text = "請求先名"
        Me.lblSeikyusaki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvSeikyuList
        '
        Me.dgvSeikyuList.AllowUserToAddRows = False
        Me.dgvSeikyuList.AllowUserToDeleteRows = False
        Me.dgvSeikyuList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvSeikyuList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvSeikyuList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvSeikyuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSeikyuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colKBN, Me.colSeikyusakiId, Me.colSeikyusakimei, Me.colSeikyuMonth, Me.colSeikyuDate, Me.colNyukinItem, Me.colSeikyuGaku, Me.colTaxGaku, Me.colNyukinKbn, Me.colNyukinFlg, Me.colSeikyushoHakkoFlg, Me.colSeikyuId, Me.colTaxKbn, Me.colSEQ_NO})
        Me.dgvSeikyuList.EnableHeadersVisualStyles = False
        Me.dgvSeikyuList.Location = New System.Drawing.Point(25, 178)
        Me.dgvSeikyuList.Name = "dgvSeikyuList"
        Me.dgvSeikyuList.ReadOnly = True
        Me.dgvSeikyuList.RowHeadersVisible = False
        Me.dgvSeikyuList.RowTemplate.Height = 25
        Me.dgvSeikyuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuList.Size = New System.Drawing.Size(1130, 400)
        Me.dgvSeikyuList.TabIndex = 110
        Me.dgvSeikyuList.TabStop = False
        '
        'colKBN
        '
        Me.colKBN.DataPropertyName = "KBN"
        Me.colKBN.Frozen = True
        Me.colKBN.HeaderText = "区分"
        Me.colKBN.Name = "colKBN"
        Me.colKBN.ReadOnly = True
        Me.colKBN.Visible = False
        '
        'colSeikyusakiId
        '
        Me.colSeikyusakiId.DataPropertyName = "SEIKYUSAKI_ID"
        Me.colSeikyusakiId.Frozen = True
        Me.colSeikyusakiId.HeaderText = "請求先ID"
        Me.colSeikyusakiId.Name = "colSeikyusakiId"
        Me.colSeikyusakiId.ReadOnly = True
        '
        'colSeikyusakimei
        '
        Me.colSeikyusakimei.DataPropertyName = "KYS_MEI"
        Me.colSeikyusakimei.Frozen = True
        Me.colSeikyusakimei.HeaderText = "請求先名"
        Me.colSeikyusakimei.Name = "colSeikyusakimei"
        Me.colSeikyusakimei.ReadOnly = True
        Me.colSeikyusakimei.Width = 200
        '
        'colSeikyuMonth
        '
        Me.colSeikyuMonth.DataPropertyName = "SEIKYU_MONTH"
        Me.colSeikyuMonth.Frozen = True
        Me.colSeikyuMonth.HeaderText = "家賃月"
        Me.colSeikyuMonth.Name = "colSeikyuMonth"
        Me.colSeikyuMonth.ReadOnly = True
        '
        'colSeikyuDate
        '
        Me.colSeikyuDate.DataPropertyName = "SEIKYU_DATE"
        Me.colSeikyuDate.Frozen = True
        Me.colSeikyuDate.HeaderText = "請求締日"
        Me.colSeikyuDate.Name = "colSeikyuDate"
        Me.colSeikyuDate.ReadOnly = True
        '
        'colNyukinItem
        '
        Me.colNyukinItem.DataPropertyName = "NYUKIN_ITEM"
        Me.colNyukinItem.Frozen = True
        Me.colNyukinItem.HeaderText = "請求項目"
        Me.colNyukinItem.Name = "colNyukinItem"
        Me.colNyukinItem.ReadOnly = True
        Me.colNyukinItem.Width = 192
        '
        'colSeikyuGaku
        '
        Me.colSeikyuGaku.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colSeikyuGaku.DefaultCellStyle = DataGridViewCellStyle2
        Me.colSeikyuGaku.HeaderText = "請求額"
        Me.colSeikyuGaku.Name = "colSeikyuGaku"
        Me.colSeikyuGaku.ReadOnly = True
        Me.colSeikyuGaku.Width = 120
        '
        'colTaxGaku
        '
        Me.colTaxGaku.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colTaxGaku.DefaultCellStyle = DataGridViewCellStyle3
        Me.colTaxGaku.HeaderText = "税額"
        Me.colTaxGaku.Name = "colTaxGaku"
        Me.colTaxGaku.ReadOnly = True
        '
        'colNyukinKbn
        '
        Me.colNyukinKbn.DataPropertyName = "NYUKIN_KBN"
        Me.colNyukinKbn.HeaderText = "入金区分"
        Me.colNyukinKbn.Name = "colNyukinKbn"
        Me.colNyukinKbn.ReadOnly = True
        '
        'colNyukinFlg
        '
        Me.colNyukinFlg.DataPropertyName = "NYUKIN_FLG"
        Me.colNyukinFlg.HeaderText = "入金状況"
        Me.colNyukinFlg.Name = "colNyukinFlg"
        Me.colNyukinFlg.ReadOnly = True
        Me.colNyukinFlg.Visible = False
        '
        'colSeikyushoHakkoFlg
        '
        Me.colSeikyushoHakkoFlg.DataPropertyName = "SEIKYUSHO_HAKKO_FLG"
        Me.colSeikyushoHakkoFlg.HeaderText = "請求書発行"
        Me.colSeikyushoHakkoFlg.Name = "colSeikyushoHakkoFlg"
        Me.colSeikyushoHakkoFlg.ReadOnly = True
        '
        'colSeikyuId
        '
        Me.colSeikyuId.DataPropertyName = "SEIKYU_ID"
        Me.colSeikyuId.HeaderText = "請求ID"
        Me.colSeikyuId.Name = "colSeikyuId"
        Me.colSeikyuId.ReadOnly = True
        Me.colSeikyuId.Visible = False
        '
        'colTaxKbn
        '
        Me.colTaxKbn.DataPropertyName = "TAX_KBN"
        Me.colTaxKbn.HeaderText = "税区分"
        Me.colTaxKbn.Name = "colTaxKbn"
        Me.colTaxKbn.ReadOnly = True
        Me.colTaxKbn.Visible = False
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "請求連番"
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.ReadOnly = True
        Me.colSEQ_NO.Visible = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(259, 64)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(27, 27)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "～"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSeikyutsuki_To
        '
        Me.txtSeikyutsuki_To.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki_To.Location = New System.Drawing.Point(289, 64)
        Me.txtSeikyutsuki_To.Name = "txtSeikyutsuki_To"
        Me.txtSeikyutsuki_To.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki_To.TabIndex = 1
        Me.txtSeikyutsuki_To.Value = Nothing
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "家賃月"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyutsuki_From
        '
        Me.txtSeikyutsuki_From.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki_From.Location = New System.Drawing.Point(120, 64)
        Me.txtSeikyutsuki_From.Name = "txtSeikyutsuki_From"
        Me.txtSeikyutsuki_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki_From.TabIndex = 0
        Me.txtSeikyutsuki_From.Value = Nothing
        '
        'frmSeikyuList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 611)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtSeikyutsuki_To)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSeikyutsuki_From)
        Me.Controls.Add(Me.dgvSeikyuList)
        Me.Controls.Add(Me.lblSeikyusaki)
        Me.Controls.Add(Me.btnSeikyusaki)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSeikyuhi_To)
        Me.Controls.Add(Me.txtSeikyusaki)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSeikyuhi_From)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSeikyuList"
        Me.Text = "請求一覧"
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtSeikyuhi_From As NullableDateTimePicker2
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSeikyusaki As TextBox
    Friend WithEvents txtSeikyuhi_To As NullableDateTimePicker2
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSeikyusaki As Button
    Friend WithEvents lblSeikyusaki As Label
    Friend WithEvents dgvSeikyuList As DataGridView
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSeikyutsuki_To As NullableDateTimePicker2
    Friend WithEvents Label5 As Label
    Friend WithEvents txtSeikyutsuki_From As NullableDateTimePicker2
    Friend WithEvents colKBN As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusakiId As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusakimei As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuMonth As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuDate As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinItem As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuGaku As DataGridViewTextBoxColumn
    Friend WithEvents colTaxGaku As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinKbn As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinFlg As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyushoHakkoFlg As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuId As DataGridViewTextBoxColumn
    Friend WithEvents colTaxKbn As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
End Class
