<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKoteiKoujoList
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
        Dim DataGridViewCellStyle1 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btnCsv = New Button()
        Me.btnClear = New Button()
        Me.btnSearch = New Button()
        Me.btnEnd = New Button()
        Me.btnDel = New Button()
        Me.btnUpd = New Button()
        Me.btnIns = New Button()
        Me.lblROOM_ID = New Label()
        Me.lblBUKKEN_ID = New Label()
        Me.lstROOM_NO = New ListBox()
        Me.Label6 = New Label()
        Me.txtROOM_NO = New TextBox()
        Me.Label5 = New Label()
        Me.lblBUKKEN_MEI = New Label()
        Me.btnBukken = New Button()
        Me.txtBUKKEN_NO = New TextBox()
        Me.btnLst = New Button()
        Me.dgvKoteiKoujoList = New DataGridView()
        Me.lblRow = New Label()
        Me.colKOUJO_DATE_FROM = New DataGridViewTextBoxColumn()
        Me.colKOUJO_DATE_TO = New DataGridViewTextBoxColumn()
        Me.colKOUJO_ITEM = New DataGridViewTextBoxColumn()
        Me.colKOUJO_GAKU = New DataGridViewTextBoxColumn()
        Me.colTAX_KBN = New DataGridViewTextBoxColumn()
        Me.colTAX_GAKU = New DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New DataGridViewTextBoxColumn()
        Me.colROOM_NO = New DataGridViewTextBoxColumn()
        Me.colFIX_KOUJO_ID = New DataGridViewTextBoxColumn()
        CType(Me.dgvKoteiKoujoList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        ' 
        ' btnCsv
        ' 
        Me.btnCsv.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.btnCsv.BackColor = Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = ImageLayout.Center
        Me.btnCsv.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnCsv.ForeColor = SystemColors.ButtonHighlight
        Me.btnCsv.Location = New Point(840, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New Size(105, 35)
        Me.btnCsv.TabIndex = 7
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = ContentAlignment.BottomCenter
        Me.btnCsv.UseVisualStyleBackColor = False
        ' 
        ' btnClear
        ' 
        Me.btnClear.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.btnClear.BackColor = Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = ImageLayout.Center
        Me.btnClear.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnClear.ForeColor = SystemColors.ButtonHighlight
        Me.btnClear.Location = New Point(714, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New Size(105, 35)
        Me.btnClear.TabIndex = 6
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        ' 
        ' btnSearch
        ' 
        Me.btnSearch.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.btnSearch.BackColor = Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnSearch.ForeColor = SystemColors.ButtonHighlight
        Me.btnSearch.Location = New Point(588, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New Size(105, 35)
        Me.btnSearch.TabIndex = 5
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        ' 
        ' btnEnd
        ' 
        Me.btnEnd.Anchor = CType((AnchorStyles.Top Or AnchorStyles.Right), AnchorStyles)
        Me.btnEnd.BackColor = Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = ImageLayout.Center
        Me.btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnEnd.ForeColor = SystemColors.ButtonHighlight
        Me.btnEnd.Location = New Point(966, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New Size(105, 35)
        Me.btnEnd.TabIndex = 8
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        ' 
        ' btnDel
        ' 
        Me.btnDel.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.btnDel.BackColor = Color.Blue
        Me.btnDel.BackgroundImageLayout = ImageLayout.Center
        Me.btnDel.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnDel.ForeColor = SystemColors.ButtonHighlight
        Me.btnDel.Location = New Point(966, 514)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New Size(105, 35)
        Me.btnDel.TabIndex = 11
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        ' 
        ' btnUpd
        ' 
        Me.btnUpd.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.btnUpd.BackColor = Color.Blue
        Me.btnUpd.BackgroundImageLayout = ImageLayout.Center
        Me.btnUpd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnUpd.ForeColor = SystemColors.ButtonHighlight
        Me.btnUpd.Location = New Point(840, 514)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New Size(105, 35)
        Me.btnUpd.TabIndex = 10
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        ' 
        ' btnIns
        ' 
        Me.btnIns.Anchor = CType((AnchorStyles.Bottom Or AnchorStyles.Right), AnchorStyles)
        Me.btnIns.BackColor = Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = ImageLayout.Center
        Me.btnIns.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        Me.btnIns.ForeColor = SystemColors.ButtonHighlight
        Me.btnIns.Location = New Point(714, 514)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New Size(105, 35)
        Me.btnIns.TabIndex = 9
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        ' 
        ' lblROOM_ID
        ' 
        Me.lblROOM_ID.BorderStyle = BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New Point(481, 97)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New Size(129, 27)
        Me.lblROOM_ID.TabIndex = 3
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.TextAlign = ContentAlignment.MiddleLeft
        Me.lblROOM_ID.Visible = False
        ' 
        ' lblBUKKEN_ID
        ' 
        Me.lblBUKKEN_ID.BorderStyle = BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New Point(640, 64)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New Size(123, 27)
        Me.lblBUKKEN_ID.TabIndex = 219
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.TextAlign = ContentAlignment.MiddleLeft
        Me.lblBUKKEN_ID.Visible = False
        ' 
        ' lstROOM_NO
        ' 
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New Point(285, 97)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New Size(151, 4)
        Me.lstROOM_NO.TabIndex = 4
        Me.lstROOM_NO.Visible = False
        ' 
        ' Label6
        ' 
        Me.Label6.Location = New Point(25, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New Size(61, 27)
        Me.Label6.TabIndex = 2
        Me.Label6.Text = "部屋番号"
        Me.Label6.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtROOM_NO
        ' 
        Me.txtROOM_NO.Location = New Point(119, 97)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New Size(160, 27)
        Me.txtROOM_NO.TabIndex = 2
        ' 
        ' Label5
        ' 
        Me.Label5.Location = New Point(25, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New Size(61, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "物件番号"
        Me.Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblBUKKEN_MEI
        ' 
        Me.lblBUKKEN_MEI.BorderStyle = BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New Point(258, 64)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New Padding(1)
        Me.lblBUKKEN_MEI.Size = New Size(374, 27)
        Me.lblBUKKEN_MEI.TabIndex = 1
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnBukken
        ' 
        Me.btnBukken.FlatStyle = FlatStyle.System
        Me.btnBukken.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Me.btnBukken.Location = New Point(225, 64)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New Size(27, 27)
        Me.btnBukken.TabIndex = 1
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = ContentAlignment.BottomCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        ' 
        ' txtBUKKEN_NO
        ' 
        Me.txtBUKKEN_NO.ImeMode = ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New Point(119, 64)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 0
        Me.txtBUKKEN_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnLst
        ' 
        Me.btnLst.Location = New Point(285, 97)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New Size(27, 27)
        Me.btnLst.TabIndex = 3
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        ' 
        ' dgvKoteiKoujoList
        ' 
        Me.dgvKoteiKoujoList.AllowUserToAddRows = False
        Me.dgvKoteiKoujoList.AllowUserToDeleteRows = False
        Me.dgvKoteiKoujoList.Anchor = CType((((AnchorStyles.Top Or AnchorStyles.Bottom) Or AnchorStyles.Left) Or AnchorStyles.Right), AnchorStyles)
        Me.dgvKoteiKoujoList.BorderStyle = BorderStyle.None
        DataGridViewCellStyle1.Alignment = DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = Color.Lavender
        DataGridViewCellStyle1.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = DataGridViewTriState.True
        Me.dgvKoteiKoujoList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKoteiKoujoList.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKoteiKoujoList.Columns.AddRange(New DataGridViewColumn() {Me.colKOUJO_DATE_FROM, Me.colKOUJO_DATE_TO, Me.colKOUJO_ITEM, Me.colKOUJO_GAKU, Me.colTAX_KBN, Me.colTAX_GAKU, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colFIX_KOUJO_ID})
        Me.dgvKoteiKoujoList.EnableHeadersVisualStyles = False
        Me.dgvKoteiKoujoList.Location = New Point(25, 141)
        Me.dgvKoteiKoujoList.Name = "dgvKoteiKoujoList"
        Me.dgvKoteiKoujoList.ReadOnly = True
        Me.dgvKoteiKoujoList.RowHeadersVisible = False
        Me.dgvKoteiKoujoList.RowHeadersWidth = 51
        Me.dgvKoteiKoujoList.RowTemplate.Height = 25
        Me.dgvKoteiKoujoList.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.dgvKoteiKoujoList.Size = New Size(1030, 367)
        Me.dgvKoteiKoujoList.TabIndex = 221
        Me.dgvKoteiKoujoList.TabStop = False
        ' 
        ' lblRow
        ' 
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = BorderStyle.FixedSingle
        Me.lblRow.Location = New Point(119, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New Size(25, 22)
        Me.lblRow.TabIndex = 222
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        ' 
        ' colKOUJO_DATE_FROM
        ' 
        Me.colKOUJO_DATE_FROM.DataPropertyName = "KOUJO_DATE_FROM"
        DataGridViewCellStyle10.Format = "d"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.colKOUJO_DATE_FROM.DefaultCellStyle = DataGridViewCellStyle10
        Me.colKOUJO_DATE_FROM.Frozen = True
        Me.colKOUJO_DATE_FROM.HeaderText = "控除開始年月日"
        Me.colKOUJO_DATE_FROM.Name = "colKOUJO_DATE_FROM"
        Me.colKOUJO_DATE_FROM.ReadOnly = True
        Me.colKOUJO_DATE_FROM.Width = 125
        ' 
        ' colKOUJO_DATE_TO
        ' 
        Me.colKOUJO_DATE_TO.DataPropertyName = "KOUJO_DATE_TO"
        DataGridViewCellStyle11.Format = "d"
        DataGridViewCellStyle11.NullValue = Nothing
        Me.colKOUJO_DATE_TO.DefaultCellStyle = DataGridViewCellStyle11
        Me.colKOUJO_DATE_TO.Frozen = True
        Me.colKOUJO_DATE_TO.HeaderText = "控除終了年月日"
        Me.colKOUJO_DATE_TO.Name = "colKOUJO_DATE_TO"
        Me.colKOUJO_DATE_TO.ReadOnly = True
        Me.colKOUJO_DATE_TO.Width = 125
        ' 
        ' colKOUJO_ITEM
        ' 
        Me.colKOUJO_ITEM.DataPropertyName = "KOUJO_ITEM"
        Me.colKOUJO_ITEM.Frozen = True
        Me.colKOUJO_ITEM.HeaderText = "控除項目"
        Me.colKOUJO_ITEM.Name = "colKOUJO_ITEM"
        Me.colKOUJO_ITEM.ReadOnly = True
        Me.colKOUJO_ITEM.Width = 160
        ' 
        ' colKOUJO_GAKU
        ' 
        Me.colKOUJO_GAKU.DataPropertyName = "KOUJO_GAKU"
        DataGridViewCellStyle12.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colKOUJO_GAKU.DefaultCellStyle = DataGridViewCellStyle12
        Me.colKOUJO_GAKU.HeaderText = "控除額"
        Me.colKOUJO_GAKU.Name = "colKOUJO_GAKU"
        Me.colKOUJO_GAKU.ReadOnly = True
        Me.colKOUJO_GAKU.Width = 95
        ' 
        ' colTAX_KBN
        ' 
        Me.colTAX_KBN.DataPropertyName = "TAX_KBN"
        Me.colTAX_KBN.HeaderText = "税区分"
        Me.colTAX_KBN.MinimumWidth = 6
        Me.colTAX_KBN.Name = "colTAX_KBN"
        Me.colTAX_KBN.ReadOnly = True
        Me.colTAX_KBN.Width = 75
        ' 
        ' colTAX_GAKU
        ' 
        Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle13.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.Format = "#,0"
        DataGridViewCellStyle13.NullValue = Nothing
        Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle13
        Me.colTAX_GAKU.HeaderText = "税額"
        Me.colTAX_GAKU.MinimumWidth = 6
        Me.colTAX_GAKU.Name = "colTAX_GAKU"
        Me.colTAX_GAKU.ReadOnly = True
        Me.colTAX_GAKU.Width = 95
        ' 
        ' colBUKKEN_MEI
        ' 
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 250
        ' 
        ' colROOM_NO
        ' 
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 86
        ' 
        ' colFIX_KOUJO_ID
        ' 
        Me.colFIX_KOUJO_ID.DataPropertyName = "FIX_KOUJO_ID"
        Me.colFIX_KOUJO_ID.HeaderText = "固定控除ID"
        Me.colFIX_KOUJO_ID.Name = "colFIX_KOUJO_ID"
        Me.colFIX_KOUJO_ID.ReadOnly = True
        Me.colFIX_KOUJO_ID.Visible = False
        ' 
        ' frmKoteiKoujoList
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(1084, 561)
        Controls.Add(Me.lblRow)
        Controls.Add(Me.lstROOM_NO)
        Controls.Add(Me.dgvKoteiKoujoList)
        Controls.Add(Me.lblROOM_ID)
        Controls.Add(Me.lblBUKKEN_ID)
        Controls.Add(Me.Label6)
        Controls.Add(Me.txtROOM_NO)
        Controls.Add(Me.Label5)
        Controls.Add(Me.lblBUKKEN_MEI)
        Controls.Add(Me.btnBukken)
        Controls.Add(Me.txtBUKKEN_NO)
        Controls.Add(Me.btnLst)
        Controls.Add(Me.btnDel)
        Controls.Add(Me.btnUpd)
        Controls.Add(Me.btnIns)
        Controls.Add(Me.btnCsv)
        Controls.Add(Me.btnClear)
        Controls.Add(Me.btnSearch)
        Controls.Add(Me.btnEnd)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Name = "frmKoteiKoujoList"
        Text = "固定控除一覧"
        CType(Me.dgvKoteiKoujoList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents btnBukken As Button
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnLst As Button
    Friend WithEvents dgvKoteiKoujoList As DataGridView
    Friend WithEvents lblRow As Label
    Friend WithEvents colKOUJO_DATE_FROM As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_DATE_TO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colKOUJO_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colFIX_KOUJO_ID As DataGridViewTextBoxColumn
End Class
