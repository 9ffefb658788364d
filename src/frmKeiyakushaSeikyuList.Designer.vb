<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKeiyakushaSeikyuList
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
    Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.btnCsv = New System.Windows.Forms.Button()
    Me.btnClear = New System.Windows.Forms.Button()
    Me.btnSearch = New System.Windows.Forms.Button()
    Me.btnEnd = New System.Windows.Forms.Button()
    Me.txtSEIKYU_DATE_From = New REMS.NullableDateTimePicker2()
    Me.txtSEIKYU_DATE_To = New REMS.NullableDateTimePicker2()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.cmbSeikyushoHakkoFlag = New System.Windows.Forms.ComboBox()
    Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
    Me.cmbNyukinFlag = New System.Windows.Forms.ComboBox()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.btnSeikyusakiSearch = New System.Windows.Forms.Button()
    Me.lblSEIKYUSAKI_MEI = New System.Windows.Forms.Label()
    Me.dgvSeikyuList = New System.Windows.Forms.DataGridView()
    Me.pnlBottom = New System.Windows.Forms.Panel()
    Me.btnHakko = New System.Windows.Forms.Button()
    Me.btnDel = New System.Windows.Forms.Button()
    Me.btnUpd = New System.Windows.Forms.Button()
    Me.btnIns = New System.Windows.Forms.Button()
    Me.btnKaijo = New System.Windows.Forms.Button()
    Me.btnSentaku = New System.Windows.Forms.Button()
    Me.lblRow = New System.Windows.Forms.Label()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.txtSEIKYU_MONTH_To = New REMS.NullableDateTimePicker2()
    Me.txtSEIKYU_MONTH_From = New REMS.NullableDateTimePicker2()
    Me.lblROOM_ID = New System.Windows.Forms.Label()
    Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
    Me.lstROOM_NO = New System.Windows.Forms.ListBox()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.txtROOM_NO = New System.Windows.Forms.TextBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
    Me.btnBukken = New System.Windows.Forms.Button()
    Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
    Me.btnLst = New System.Windows.Forms.Button()
    Me.colCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSeikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colNYUKIN_ITEM_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTAX_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUSHO_HAKKO_FLG_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colNYUKIN_FLG_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.ColKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.ColKY_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
    CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).BeginInit()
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
    Me.btnCsv.Location = New System.Drawing.Point(1008, 12)
    Me.btnCsv.Name = "btnCsv"
    Me.btnCsv.Size = New System.Drawing.Size(105, 35)
    Me.btnCsv.TabIndex = 15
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
    Me.btnClear.Location = New System.Drawing.Point(886, 12)
    Me.btnClear.Name = "btnClear"
    Me.btnClear.Size = New System.Drawing.Size(105, 35)
    Me.btnClear.TabIndex = 14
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
    Me.btnSearch.Location = New System.Drawing.Point(764, 12)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(105, 35)
    Me.btnSearch.TabIndex = 13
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
    Me.btnEnd.Location = New System.Drawing.Point(1130, 12)
    Me.btnEnd.Name = "btnEnd"
    Me.btnEnd.Size = New System.Drawing.Size(105, 35)
    Me.btnEnd.TabIndex = 16
    Me.btnEnd.Text = "終了"
    Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnEnd.UseVisualStyleBackColor = False
    '
    'txtSEIKYU_DATE_From
    '
    Me.txtSEIKYU_DATE_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSEIKYU_DATE_From.Location = New System.Drawing.Point(804, 64)
    Me.txtSEIKYU_DATE_From.Name = "txtSEIKYU_DATE_From"
    Me.txtSEIKYU_DATE_From.Size = New System.Drawing.Size(133, 27)
    Me.txtSEIKYU_DATE_From.TabIndex = 2
    Me.txtSEIKYU_DATE_From.Value = Nothing
    '
    'txtSEIKYU_DATE_To
    '
    Me.txtSEIKYU_DATE_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSEIKYU_DATE_To.Location = New System.Drawing.Point(976, 64)
    Me.txtSEIKYU_DATE_To.Name = "txtSEIKYU_DATE_To"
    Me.txtSEIKYU_DATE_To.Size = New System.Drawing.Size(133, 27)
    Me.txtSEIKYU_DATE_To.TabIndex = 3
    Me.txtSEIKYU_DATE_To.Value = Nothing
    '
    'Label1
    '
    Me.Label1.Location = New System.Drawing.Point(682, 64)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(61, 27)
    Me.Label1.TabIndex = 2
    Me.Label1.Text = "請求締日"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label2
    '
    Me.Label2.Location = New System.Drawing.Point(25, 97)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(63, 27)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "請求先ID"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label3
    '
    Me.Label3.Location = New System.Drawing.Point(682, 97)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(113, 28)
    Me.Label3.TabIndex = 6
    Me.Label3.Text = "請求書発行フラグ"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label4
    '
    Me.Label4.Location = New System.Drawing.Point(973, 97)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(74, 28)
    Me.Label4.TabIndex = 7
    Me.Label4.Text = "入金フラグ"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'cmbSeikyushoHakkoFlag
    '
    Me.cmbSeikyushoHakkoFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbSeikyushoHakkoFlag.FormattingEnabled = True
    Me.cmbSeikyushoHakkoFlag.Location = New System.Drawing.Point(804, 97)
    Me.cmbSeikyushoHakkoFlag.Name = "cmbSeikyushoHakkoFlag"
    Me.cmbSeikyushoHakkoFlag.Size = New System.Drawing.Size(133, 28)
    Me.cmbSeikyushoHakkoFlag.TabIndex = 6
    '
    'txtSEIKYUSAKI_ID
    '
    Me.txtSEIKYUSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(104, 97)
    Me.txtSEIKYUSAKI_ID.MaxLength = 9
    Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
    Me.txtSEIKYUSAKI_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(100, 27)
    Me.txtSEIKYUSAKI_ID.TabIndex = 4
    Me.txtSEIKYUSAKI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'cmbNyukinFlag
    '
    Me.cmbNyukinFlag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbNyukinFlag.FormattingEnabled = True
    Me.cmbNyukinFlag.Location = New System.Drawing.Point(1054, 97)
    Me.cmbNyukinFlag.Name = "cmbNyukinFlag"
    Me.cmbNyukinFlag.Size = New System.Drawing.Size(133, 28)
    Me.cmbNyukinFlag.TabIndex = 7
    '
    'Label5
    '
    Me.Label5.Location = New System.Drawing.Point(943, 64)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(27, 27)
    Me.Label5.TabIndex = 3
    Me.Label5.Text = "～"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'btnSeikyusakiSearch
    '
    Me.btnSeikyusakiSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnSeikyusakiSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnSeikyusakiSearch.Location = New System.Drawing.Point(210, 97)
    Me.btnSeikyusakiSearch.Name = "btnSeikyusakiSearch"
    Me.btnSeikyusakiSearch.Size = New System.Drawing.Size(27, 27)
    Me.btnSeikyusakiSearch.TabIndex = 5
    Me.btnSeikyusakiSearch.Text = "🔍"
    Me.btnSeikyusakiSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnSeikyusakiSearch.UseVisualStyleBackColor = True
    '
    'lblSEIKYUSAKI_MEI
    '
    Me.lblSEIKYUSAKI_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblSEIKYUSAKI_MEI.Location = New System.Drawing.Point(243, 97)
    Me.lblSEIKYUSAKI_MEI.Name = "lblSEIKYUSAKI_MEI"
    Me.lblSEIKYUSAKI_MEI.Padding = New System.Windows.Forms.Padding(1)
    Me.lblSEIKYUSAKI_MEI.Size = New System.Drawing.Size(430, 27)
    Me.lblSEIKYUSAKI_MEI.TabIndex = 5
    Me.lblSEIKYUSAKI_MEI.Text = "請求者名"
    Me.lblSEIKYUSAKI_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'dgvSeikyuList
    '
    Me.dgvSeikyuList.AllowUserToAddRows = False
    Me.dgvSeikyuList.AllowUserToDeleteRows = False
    Me.dgvSeikyuList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
    Or System.Windows.Forms.AnchorStyles.Left) _
    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.dgvSeikyuList.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvSeikyuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
    Me.dgvSeikyuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvSeikyuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheckBox, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSeikyusaki, Me.colSEIKYU_MONTH, Me.colSEIKYU_DATE, Me.colNYUKIN_ITEM_MEI, Me.colSEIKYU_GAKU, Me.colTAX_GAKU, Me.colSEIKYUSHO_HAKKO_FLG_MEI, Me.colNYUKIN_FLG_MEI, Me.colSEIKYUSAKI_ID, Me.colSEIKYU_ID, Me.colSEQ_NO, Me.ColKEIYAKU_ID, Me.ColKY_SEQ})
    Me.dgvSeikyuList.EnableHeadersVisualStyles = False
    Me.dgvSeikyuList.Location = New System.Drawing.Point(25, 210)
    Me.dgvSeikyuList.Name = "dgvSeikyuList"
    Me.dgvSeikyuList.ReadOnly = True
    Me.dgvSeikyuList.RowHeadersVisible = False
    Me.dgvSeikyuList.RowTemplate.Height = 25
    Me.dgvSeikyuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvSeikyuList.Size = New System.Drawing.Size(1210, 415)
    Me.dgvSeikyuList.TabIndex = 18
    Me.dgvSeikyuList.TabStop = False
    '
    'pnlBottom
    '
    Me.pnlBottom.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.pnlBottom.Controls.Add(Me.btnHakko)
    Me.pnlBottom.Controls.Add(Me.btnDel)
    Me.pnlBottom.Controls.Add(Me.btnUpd)
    Me.pnlBottom.Controls.Add(Me.btnIns)
    Me.pnlBottom.Location = New System.Drawing.Point(736, 631)
    Me.pnlBottom.Name = "pnlBottom"
    Me.pnlBottom.Size = New System.Drawing.Size(516, 50)
    Me.pnlBottom.TabIndex = 17
    Me.pnlBottom.TabStop = True
    '
    'btnHakko
    '
    Me.btnHakko.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnHakko.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnHakko.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnHakko.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnHakko.Location = New System.Drawing.Point(26, 8)
    Me.btnHakko.Name = "btnHakko"
    Me.btnHakko.Size = New System.Drawing.Size(105, 35)
    Me.btnHakko.TabIndex = 0
    Me.btnHakko.Text = "請求書発行"
    Me.btnHakko.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnHakko.UseVisualStyleBackColor = False
    '
    'btnDel
    '
    Me.btnDel.BackColor = System.Drawing.Color.Blue
    Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnDel.Location = New System.Drawing.Point(392, 8)
    Me.btnDel.Name = "btnDel"
    Me.btnDel.Size = New System.Drawing.Size(105, 35)
    Me.btnDel.TabIndex = 3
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
    Me.btnUpd.Location = New System.Drawing.Point(270, 8)
    Me.btnUpd.Name = "btnUpd"
    Me.btnUpd.Size = New System.Drawing.Size(105, 35)
    Me.btnUpd.TabIndex = 2
    Me.btnUpd.Text = "更新"
    Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnUpd.UseVisualStyleBackColor = False
    '
    'btnIns
    '
    Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
    Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnIns.Location = New System.Drawing.Point(148, 8)
    Me.btnIns.Name = "btnIns"
    Me.btnIns.Size = New System.Drawing.Size(105, 35)
    Me.btnIns.TabIndex = 1
    Me.btnIns.Text = "登録"
    Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnIns.UseVisualStyleBackColor = False
    '
    'btnKaijo
    '
    Me.btnKaijo.Location = New System.Drawing.Point(120, 174)
    Me.btnKaijo.Name = "btnKaijo"
    Me.btnKaijo.Size = New System.Drawing.Size(90, 30)
    Me.btnKaijo.TabIndex = 14
    Me.btnKaijo.TabStop = False
    Me.btnKaijo.Text = "全解除"
    Me.btnKaijo.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnKaijo.UseVisualStyleBackColor = True
    '
    'btnSentaku
    '
    Me.btnSentaku.Location = New System.Drawing.Point(25, 173)
    Me.btnSentaku.Name = "btnSentaku"
    Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
    Me.btnSentaku.TabIndex = 13
    Me.btnSentaku.TabStop = False
    Me.btnSentaku.Text = "全選択"
    Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnSentaku.UseVisualStyleBackColor = True
    '
    'lblRow
    '
    Me.lblRow.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblRow.AutoSize = True
    Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblRow.Location = New System.Drawing.Point(182, 18)
    Me.lblRow.Name = "lblRow"
    Me.lblRow.Size = New System.Drawing.Size(25, 22)
    Me.lblRow.TabIndex = 0
    Me.lblRow.Text = "-1"
    Me.lblRow.Visible = False
    '
    'Label6
    '
    Me.Label6.Location = New System.Drawing.Point(243, 64)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(27, 27)
    Me.Label6.TabIndex = 1
    Me.Label6.Text = "～"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label7
    '
    Me.Label7.Location = New System.Drawing.Point(25, 64)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(48, 27)
    Me.Label7.TabIndex = 0
    Me.Label7.Text = "家賃月"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSEIKYU_MONTH_To
    '
    Me.txtSEIKYU_MONTH_To.CustomFormat = "yyyy/MM"
    Me.txtSEIKYU_MONTH_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSEIKYU_MONTH_To.Location = New System.Drawing.Point(276, 64)
    Me.txtSEIKYU_MONTH_To.Name = "txtSEIKYU_MONTH_To"
    Me.txtSEIKYU_MONTH_To.Size = New System.Drawing.Size(133, 27)
    Me.txtSEIKYU_MONTH_To.TabIndex = 1
    Me.txtSEIKYU_MONTH_To.Value = Nothing
    '
    'txtSEIKYU_MONTH_From
    '
    Me.txtSEIKYU_MONTH_From.CustomFormat = "yyyy/MM"
    Me.txtSEIKYU_MONTH_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSEIKYU_MONTH_From.Location = New System.Drawing.Point(104, 64)
    Me.txtSEIKYU_MONTH_From.Name = "txtSEIKYU_MONTH_From"
    Me.txtSEIKYU_MONTH_From.Size = New System.Drawing.Size(133, 27)
    Me.txtSEIKYU_MONTH_From.TabIndex = 0
    Me.txtSEIKYU_MONTH_From.Value = Nothing
    '
    'lblROOM_ID
    '
    Me.lblROOM_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblROOM_ID.Location = New System.Drawing.Point(446, 20)
    Me.lblROOM_ID.Name = "lblROOM_ID"
    Me.lblROOM_ID.Size = New System.Drawing.Size(129, 27)
    Me.lblROOM_ID.TabIndex = 2
    Me.lblROOM_ID.Text = "部屋ID"
    Me.lblROOM_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblROOM_ID.Visible = False
    '
    'lblBUKKEN_ID
    '
    Me.lblBUKKEN_ID.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBUKKEN_ID.Location = New System.Drawing.Point(313, 20)
    Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
    Me.lblBUKKEN_ID.Size = New System.Drawing.Size(123, 27)
    Me.lblBUKKEN_ID.TabIndex = 1
    Me.lblBUKKEN_ID.Text = "物件ID"
    Me.lblBUKKEN_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    Me.lblBUKKEN_ID.Visible = False
    '
    'lstROOM_NO
    '
    Me.lstROOM_NO.FormattingEnabled = True
    Me.lstROOM_NO.ItemHeight = 20
    Me.lstROOM_NO.Location = New System.Drawing.Point(976, 131)
    Me.lstROOM_NO.Name = "lstROOM_NO"
    Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
    Me.lstROOM_NO.TabIndex = 12
    Me.lstROOM_NO.Visible = False
    '
    'Label8
    '
    Me.Label8.Location = New System.Drawing.Point(682, 131)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(61, 27)
    Me.Label8.TabIndex = 10
    Me.Label8.Text = "部屋番号"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtROOM_NO
    '
    Me.txtROOM_NO.Location = New System.Drawing.Point(804, 131)
    Me.txtROOM_NO.MaxLength = 16
    Me.txtROOM_NO.Name = "txtROOM_NO"
    Me.txtROOM_NO.Size = New System.Drawing.Size(166, 27)
    Me.txtROOM_NO.TabIndex = 10
    '
    'Label9
    '
    Me.Label9.Location = New System.Drawing.Point(25, 131)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(61, 27)
    Me.Label9.TabIndex = 8
    Me.Label9.Text = "物件番号"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'lblBUKKEN_MEI
    '
    Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(243, 131)
    Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
    Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
    Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(430, 27)
    Me.lblBUKKEN_MEI.TabIndex = 9
    Me.lblBUKKEN_MEI.Text = "物件名"
    Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btnBukken
    '
    Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnBukken.Location = New System.Drawing.Point(210, 131)
    Me.btnBukken.Name = "btnBukken"
    Me.btnBukken.Size = New System.Drawing.Size(27, 27)
    Me.btnBukken.TabIndex = 9
    Me.btnBukken.Text = "🔍"
    Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnBukken.UseVisualStyleBackColor = True
    '
    'txtBUKKEN_NO
    '
    Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtBUKKEN_NO.Location = New System.Drawing.Point(104, 131)
    Me.txtBUKKEN_NO.MaxLength = 9
    Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
    Me.txtBUKKEN_NO.RightToLeft = System.Windows.Forms.RightToLeft.No
    Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
    Me.txtBUKKEN_NO.TabIndex = 8
    Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'btnLst
    '
    Me.btnLst.Location = New System.Drawing.Point(976, 131)
    Me.btnLst.Name = "btnLst"
    Me.btnLst.Size = New System.Drawing.Size(27, 27)
    Me.btnLst.TabIndex = 11
    Me.btnLst.Text = "▲"
    Me.btnLst.UseVisualStyleBackColor = True
    '
    'colCheckBox
    '
    Me.colCheckBox.DataPropertyName = "CHECKBOX"
    DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle9.NullValue = False
    DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.WindowText
    Me.colCheckBox.DefaultCellStyle = DataGridViewCellStyle9
    Me.colCheckBox.Frozen = True
    Me.colCheckBox.HeaderText = "#"
    Me.colCheckBox.Name = "colCheckBox"
    Me.colCheckBox.ReadOnly = True
    Me.colCheckBox.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
    Me.colCheckBox.Width = 30
    '
    'colBUKKEN_MEI
    '
    Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
    Me.colBUKKEN_MEI.Frozen = True
    Me.colBUKKEN_MEI.HeaderText = "物件名"
    Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
    Me.colBUKKEN_MEI.ReadOnly = True
    Me.colBUKKEN_MEI.Width = 180
    '
    'colROOM_NO
    '
    Me.colROOM_NO.DataPropertyName = "ROOM_NO"
    Me.colROOM_NO.Frozen = True
    Me.colROOM_NO.HeaderText = "部屋番号"
    Me.colROOM_NO.Name = "colROOM_NO"
    Me.colROOM_NO.ReadOnly = True
    '
    'colSeikyusaki
    '
    Me.colSeikyusaki.DataPropertyName = "SEIKYUSAKI"
    Me.colSeikyusaki.Frozen = True
    Me.colSeikyusaki.HeaderText = "請求先"
    Me.colSeikyusaki.MaxInputLength = 100
    Me.colSeikyusaki.Name = "colSeikyusaki"
    Me.colSeikyusaki.ReadOnly = True
    Me.colSeikyusaki.Width = 120
    '
    'colSEIKYU_MONTH
    '
    Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
    Me.colSEIKYU_MONTH.Frozen = True
    Me.colSEIKYU_MONTH.HeaderText = "家賃月"
    Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
    Me.colSEIKYU_MONTH.ReadOnly = True
    Me.colSEIKYU_MONTH.Width = 80
    '
    'colSEIKYU_DATE
    '
    Me.colSEIKYU_DATE.DataPropertyName = "SEIKYU_DATE"
    Me.colSEIKYU_DATE.Frozen = True
    Me.colSEIKYU_DATE.HeaderText = "請求締日"
    Me.colSEIKYU_DATE.Name = "colSEIKYU_DATE"
    Me.colSEIKYU_DATE.ReadOnly = True
    Me.colSEIKYU_DATE.Width = 90
    '
    'colNYUKIN_ITEM_MEI
    '
    Me.colNYUKIN_ITEM_MEI.DataPropertyName = "NYUKIN_ITEM_MEI"
    Me.colNYUKIN_ITEM_MEI.Frozen = True
    Me.colNYUKIN_ITEM_MEI.HeaderText = "請求項目"
    Me.colNYUKIN_ITEM_MEI.MaxInputLength = 100
    Me.colNYUKIN_ITEM_MEI.Name = "colNYUKIN_ITEM_MEI"
    Me.colNYUKIN_ITEM_MEI.ReadOnly = True
    Me.colNYUKIN_ITEM_MEI.Width = 157
    '
    'colSEIKYU_GAKU
    '
    Me.colSEIKYU_GAKU.DataPropertyName = "SEIKYU_GAKU"
    DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle10.Format = "#,0"
    DataGridViewCellStyle10.NullValue = Nothing
    Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle10
    Me.colSEIKYU_GAKU.HeaderText = "請求額"
    Me.colSEIKYU_GAKU.MaxInputLength = 9
    Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
    Me.colSEIKYU_GAKU.ReadOnly = True
    Me.colSEIKYU_GAKU.Width = 110
    '
    'colTAX_GAKU
    '
    Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
    DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle11.Format = "#,0"
    DataGridViewCellStyle11.NullValue = Nothing
    Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle11
    Me.colTAX_GAKU.HeaderText = "税額"
    Me.colTAX_GAKU.MaxInputLength = 9
    Me.colTAX_GAKU.Name = "colTAX_GAKU"
    Me.colTAX_GAKU.ReadOnly = True
    Me.colTAX_GAKU.Width = 80
    '
    'colSEIKYUSHO_HAKKO_FLG_MEI
    '
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.ColumnHeader
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.DataPropertyName = "SEIKYUSHO_HAKKO_FLG_MEI"
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.HeaderText = "請求書発行フラグ"
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.MaxInputLength = 100
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.Name = "colSEIKYUSHO_HAKKO_FLG_MEI"
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.ReadOnly = True
    Me.colSEIKYUSHO_HAKKO_FLG_MEI.Width = 138
    '
    'colNYUKIN_FLG_MEI
    '
    Me.colNYUKIN_FLG_MEI.DataPropertyName = "NYUKIN_FLG_MEI"
    Me.colNYUKIN_FLG_MEI.HeaderText = "入金フラグ"
    Me.colNYUKIN_FLG_MEI.MaxInputLength = 100
    Me.colNYUKIN_FLG_MEI.Name = "colNYUKIN_FLG_MEI"
    Me.colNYUKIN_FLG_MEI.ReadOnly = True
    Me.colNYUKIN_FLG_MEI.Width = 105
    '
    'colSEIKYUSAKI_ID
    '
    Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
    Me.colSEIKYUSAKI_ID.MaxInputLength = 9
    Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.ReadOnly = True
    Me.colSEIKYUSAKI_ID.Visible = False
    '
    'colSEIKYU_ID
    '
    Me.colSEIKYU_ID.DataPropertyName = "SEIKYU_ID"
    Me.colSEIKYU_ID.HeaderText = "請求ID"
    Me.colSEIKYU_ID.MaxInputLength = 9
    Me.colSEIKYU_ID.Name = "colSEIKYU_ID"
    Me.colSEIKYU_ID.ReadOnly = True
    Me.colSEIKYU_ID.Visible = False
    '
    'colSEQ_NO
    '
    Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
    Me.colSEQ_NO.HeaderText = "連番"
    Me.colSEQ_NO.MaxInputLength = 5
    Me.colSEQ_NO.Name = "colSEQ_NO"
    Me.colSEQ_NO.ReadOnly = True
    Me.colSEQ_NO.Visible = False
    '
    'ColKEIYAKU_ID
    '
    Me.ColKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
    Me.ColKEIYAKU_ID.HeaderText = "契約ID"
    Me.ColKEIYAKU_ID.Name = "ColKEIYAKU_ID"
    Me.ColKEIYAKU_ID.ReadOnly = True
    Me.ColKEIYAKU_ID.Visible = False
    '
    'ColKY_SEQ
    '
    Me.ColKY_SEQ.DataPropertyName = "KY_SEQ"
    Me.ColKY_SEQ.HeaderText = "契約連番"
    Me.ColKY_SEQ.Name = "ColKY_SEQ"
    Me.ColKY_SEQ.ReadOnly = True
    Me.ColKY_SEQ.Visible = False
    '
    'frmKeiyakushaSeikyuList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.[Dpi]
    Me.ClientSize = New System.Drawing.Size(1264, 691)
    Me.Controls.Add(Me.lblROOM_ID)
    Me.Controls.Add(Me.lblBUKKEN_ID)
    Me.Controls.Add(Me.lstROOM_NO)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.txtROOM_NO)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.lblBUKKEN_MEI)
    Me.Controls.Add(Me.btnBukken)
    Me.Controls.Add(Me.txtBUKKEN_NO)
    Me.Controls.Add(Me.btnLst)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.txtSEIKYU_MONTH_To)
    Me.Controls.Add(Me.txtSEIKYU_MONTH_From)
    Me.Controls.Add(Me.lblRow)
    Me.Controls.Add(Me.btnKaijo)
    Me.Controls.Add(Me.btnSentaku)
    Me.Controls.Add(Me.pnlBottom)
    Me.Controls.Add(Me.dgvSeikyuList)
    Me.Controls.Add(Me.lblSEIKYUSAKI_MEI)
    Me.Controls.Add(Me.btnSeikyusakiSearch)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.cmbNyukinFlag)
    Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
    Me.Controls.Add(Me.cmbSeikyushoHakkoFlag)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.txtSEIKYU_DATE_To)
    Me.Controls.Add(Me.txtSEIKYU_DATE_From)
    Me.Controls.Add(Me.btnCsv)
    Me.Controls.Add(Me.btnClear)
    Me.Controls.Add(Me.btnSearch)
    Me.Controls.Add(Me.btnEnd)
    Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.MinimumSize = New System.Drawing.Size(600, 400)
    Me.Name = "frmKeiyakushaSeikyuList"
    Me.Text = "個別請求一覧"
    CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.pnlBottom.ResumeLayout(False)
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnCsv As Button
  Friend WithEvents btnClear As Button
  Friend WithEvents btnSearch As Button
  Friend WithEvents btnEnd As Button
  Friend WithEvents txtSEIKYU_DATE_From As NullableDateTimePicker2
  Friend WithEvents txtSEIKYU_DATE_To As NullableDateTimePicker2
  Friend WithEvents Label1 As Label
  Friend WithEvents Label2 As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents Label4 As Label
  Friend WithEvents cmbSeikyushoHakkoFlag As ComboBox
  Friend WithEvents txtSEIKYUSAKI_ID As TextBox
  Friend WithEvents cmbNyukinFlag As ComboBox
  Friend WithEvents Label5 As Label
  Friend WithEvents btnSeikyusakiSearch As Button
  Friend WithEvents lblSEIKYUSAKI_MEI As Label
  Friend WithEvents dgvSeikyuList As DataGridView
  Friend WithEvents pnlBottom As Panel
  Friend WithEvents btnHakko As Button
  Friend WithEvents btnDel As Button
  Friend WithEvents btnUpd As Button
  Friend WithEvents btnIns As Button
  Friend WithEvents btnKaijo As Button
  Friend WithEvents btnSentaku As Button
  Friend WithEvents lblRow As Label
  Friend WithEvents Label6 As Label
  Friend WithEvents Label7 As Label
  Friend WithEvents txtSEIKYU_MONTH_To As NullableDateTimePicker2
  Friend WithEvents txtSEIKYU_MONTH_From As NullableDateTimePicker2
  Friend WithEvents lblROOM_ID As Label
  Friend WithEvents lblBUKKEN_ID As Label
  Friend WithEvents lstROOM_NO As ListBox
  Friend WithEvents Label8 As Label
  Friend WithEvents txtROOM_NO As TextBox
  Friend WithEvents Label9 As Label
  Friend WithEvents lblBUKKEN_MEI As Label
  Friend WithEvents btnBukken As Button
  Friend WithEvents txtBUKKEN_NO As TextBox
  Friend WithEvents btnLst As Button
  Friend WithEvents colCheckBox As DataGridViewCheckBoxColumn
  Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
  Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
  Friend WithEvents colSeikyusaki As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_DATE As DataGridViewTextBoxColumn
  Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_GAKU As DataGridViewTextBoxColumn
  Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYUSHO_HAKKO_FLG_MEI As DataGridViewTextBoxColumn
  Friend WithEvents colNYUKIN_FLG_MEI As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_ID As DataGridViewTextBoxColumn
  Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
  Friend WithEvents ColKEIYAKU_ID As DataGridViewTextBoxColumn
  Friend WithEvents ColKY_SEQ As DataGridViewTextBoxColumn
End Class
