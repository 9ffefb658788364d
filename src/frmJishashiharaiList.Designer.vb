<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmJishashiharaiList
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.grpPAY_KBN = New System.Windows.Forms.GroupBox()
        Me.optGyosha = New System.Windows.Forms.RadioButton()
        Me.optYanushi = New System.Windows.Forms.RadioButton()
        Me.optKys = New System.Windows.Forms.RadioButton()
        Me.optAll = New System.Windows.Forms.RadioButton()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtPAYEE_ID = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnPayee = New System.Windows.Forms.Button()
        Me.lblPAYEE_MEI = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnKeiyaku = New System.Windows.Forms.Button()
        Me.dgvShiharaiList = New System.Windows.Forms.DataGridView()
        Me.colPAY_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_YOTEI_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPATEE_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_RATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAX_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOUSAI_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSOKIN_END_FLG = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAYEE_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.lblPAY_KBN = New System.Windows.Forms.Label()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.lblKY_SEQ = New System.Windows.Forms.Label()
        Me.grpPAY_KBN.SuspendLayout()
        CType(Me.dgvShiharaiList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1011, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 12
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
        Me.btnClear.Location = New System.Drawing.Point(885, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 11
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
        Me.btnSearch.Location = New System.Drawing.Point(759, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 10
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
        Me.btnEnd.Location = New System.Drawing.Point(1137, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 13
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'grpPAY_KBN
        '
        Me.grpPAY_KBN.Controls.Add(Me.optGyosha)
        Me.grpPAY_KBN.Controls.Add(Me.optYanushi)
        Me.grpPAY_KBN.Controls.Add(Me.optKys)
        Me.grpPAY_KBN.Controls.Add(Me.optAll)
        Me.grpPAY_KBN.Location = New System.Drawing.Point(119, 51)
        Me.grpPAY_KBN.Margin = New System.Windows.Forms.Padding(0)
        Me.grpPAY_KBN.Name = "grpPAY_KBN"
        Me.grpPAY_KBN.Size = New System.Drawing.Size(356, 40)
        Me.grpPAY_KBN.TabIndex = 0
        Me.grpPAY_KBN.TabStop = False
        '
        'optGyosha
        '
        Me.optGyosha.AutoSize = True
        Me.optGyosha.Location = New System.Drawing.Point(296, 12)
        Me.optGyosha.Name = "optGyosha"
        Me.optGyosha.Size = New System.Drawing.Size(53, 24)
        Me.optGyosha.TabIndex = 3
        Me.optGyosha.TabStop = True
        Me.optGyosha.Text = "業者"
        Me.optGyosha.UseVisualStyleBackColor = True
        '
        'optYanushi
        '
        Me.optYanushi.AutoSize = True
        Me.optYanushi.Location = New System.Drawing.Point(208, 12)
        Me.optYanushi.Name = "optYanushi"
        Me.optYanushi.Size = New System.Drawing.Size(53, 24)
        Me.optYanushi.TabIndex = 2
        Me.optYanushi.TabStop = True
        Me.optYanushi.Text = "家主"
        Me.optYanushi.UseVisualStyleBackColor = True
        '
        'optKys
        '
        Me.optKys.AutoSize = True
        Me.optKys.Location = New System.Drawing.Point(107, 12)
        Me.optKys.Name = "optKys"
        Me.optKys.Size = New System.Drawing.Size(66, 24)
        Me.optKys.TabIndex = 1
        Me.optKys.TabStop = True
        Me.optKys.Text = "契約者"
        Me.optKys.UseVisualStyleBackColor = True
        '
        'optAll
        '
        Me.optAll.AutoSize = True
        Me.optAll.Checked = True
        Me.optAll.Location = New System.Drawing.Point(6, 12)
        Me.optAll.Name = "optAll"
        Me.optAll.Size = New System.Drawing.Size(66, 24)
        Me.optAll.TabIndex = 0
        Me.optAll.TabStop = True
        Me.optAll.Text = "すべて"
        Me.optAll.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(61, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "支払区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPAYEE_ID
        '
        Me.txtPAYEE_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPAYEE_ID.Location = New System.Drawing.Point(119, 97)
        Me.txtPAYEE_ID.MaxLength = 9
        Me.txtPAYEE_ID.Name = "txtPAYEE_ID"
        Me.txtPAYEE_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtPAYEE_ID.TabIndex = 1
        Me.txtPAYEE_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(63, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "支払先ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPayee
        '
        Me.btnPayee.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnPayee.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPayee.Location = New System.Drawing.Point(225, 97)
        Me.btnPayee.Name = "btnPayee"
        Me.btnPayee.Size = New System.Drawing.Size(27, 27)
        Me.btnPayee.TabIndex = 2
        Me.btnPayee.Text = "🔍"
        Me.btnPayee.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPayee.UseVisualStyleBackColor = True
        '
        'lblPAYEE_MEI
        '
        Me.lblPAYEE_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPAYEE_MEI.Location = New System.Drawing.Point(258, 97)
        Me.lblPAYEE_MEI.Name = "lblPAYEE_MEI"
        Me.lblPAYEE_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblPAYEE_MEI.Size = New System.Drawing.Size(430, 27)
        Me.lblPAYEE_MEI.TabIndex = 2
        Me.lblPAYEE_MEI.Text = "支払先名"
        Me.lblPAYEE_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(119, 130)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 3
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(225, 130)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 4
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(258, 130)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(340, 27)
        Me.lblBUKKEN_MEI.TabIndex = 4
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 130)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(61, 27)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "物件番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(717, 130)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(160, 27)
        Me.txtROOM_NO.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(623, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 27)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "部屋番号"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(119, 163)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 8
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 163)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(50, 27)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "契約ID"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKeiyaku
        '
        Me.btnKeiyaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyaku.Location = New System.Drawing.Point(225, 163)
        Me.btnKeiyaku.Name = "btnKeiyaku"
        Me.btnKeiyaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyaku.TabIndex = 9
        Me.btnKeiyaku.Text = "🔍"
        Me.btnKeiyaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyaku.UseVisualStyleBackColor = True
        '
        'dgvShiharaiList
        '
        Me.dgvShiharaiList.AllowUserToAddRows = False
        Me.dgvShiharaiList.AllowUserToDeleteRows = False
        Me.dgvShiharaiList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvShiharaiList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvShiharaiList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvShiharaiList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvShiharaiList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPAY_MONTH, Me.colPAY_YOTEI_DATE, Me.colPAY_KBN, Me.colPATEE_MEI, Me.colPAY_ITEM, Me.colPAY_GAKU, Me.colTAX_KBN, Me.colTAX_RATE, Me.colTAX_GAKU, Me.colSOUSAI_FLG, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSOKIN_END_FLG, Me.colPAY_ID, Me.colPAYEE_ID})
        Me.dgvShiharaiList.EnableHeadersVisualStyles = False
        Me.dgvShiharaiList.Location = New System.Drawing.Point(25, 207)
        Me.dgvShiharaiList.Name = "dgvShiharaiList"
        Me.dgvShiharaiList.ReadOnly = True
        Me.dgvShiharaiList.RowHeadersVisible = False
        Me.dgvShiharaiList.RowHeadersWidth = 51
        Me.dgvShiharaiList.RowTemplate.Height = 25
        Me.dgvShiharaiList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvShiharaiList.Size = New System.Drawing.Size(1217, 325)
        Me.dgvShiharaiList.TabIndex = 81
        Me.dgvShiharaiList.TabStop = False
        '
        'colPAY_MONTH
        '
        Me.colPAY_MONTH.DataPropertyName = "PAY_MONTH"
        Me.colPAY_MONTH.Frozen = True
        Me.colPAY_MONTH.HeaderText = "支払対象月"
        Me.colPAY_MONTH.MinimumWidth = 6
        Me.colPAY_MONTH.Name = "colPAY_MONTH"
        Me.colPAY_MONTH.ReadOnly = True
        '
        'colPAY_YOTEI_DATE
        '
        Me.colPAY_YOTEI_DATE.DataPropertyName = "PAY_YOTEI_DATE"
        Me.colPAY_YOTEI_DATE.Frozen = True
        Me.colPAY_YOTEI_DATE.HeaderText = "支払予定日"
        Me.colPAY_YOTEI_DATE.MinimumWidth = 6
        Me.colPAY_YOTEI_DATE.Name = "colPAY_YOTEI_DATE"
        Me.colPAY_YOTEI_DATE.ReadOnly = True
        '
        'colPAY_KBN
        '
        Me.colPAY_KBN.DataPropertyName = "PAY_KBN"
        Me.colPAY_KBN.Frozen = True
        Me.colPAY_KBN.HeaderText = "支払区分"
        Me.colPAY_KBN.MinimumWidth = 6
        Me.colPAY_KBN.Name = "colPAY_KBN"
        Me.colPAY_KBN.ReadOnly = True
        Me.colPAY_KBN.Width = 86
        '
        'colPATEE_MEI
        '
        Me.colPATEE_MEI.Frozen = True
        Me.colPATEE_MEI.HeaderText = "支払先名"
        Me.colPATEE_MEI.MinimumWidth = 6
        Me.colPATEE_MEI.Name = "colPATEE_MEI"
        Me.colPATEE_MEI.ReadOnly = True
        Me.colPATEE_MEI.Width = 115
        '
        'colPAY_ITEM
        '
        Me.colPAY_ITEM.DataPropertyName = "PAY_ITEM"
        Me.colPAY_ITEM.HeaderText = "支払項目"
        Me.colPAY_ITEM.MinimumWidth = 6
        Me.colPAY_ITEM.Name = "colPAY_ITEM"
        Me.colPAY_ITEM.ReadOnly = True
        Me.colPAY_ITEM.Width = 105
        '
        'colPAY_GAKU
        '
        Me.colPAY_GAKU.DataPropertyName = "PAY_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colPAY_GAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colPAY_GAKU.HeaderText = "支払額"
        Me.colPAY_GAKU.MinimumWidth = 6
        Me.colPAY_GAKU.Name = "colPAY_GAKU"
        Me.colPAY_GAKU.ReadOnly = True
        Me.colPAY_GAKU.Width = 80
        '
        'colTAX_KBN
        '
        Me.colTAX_KBN.DataPropertyName = "TAX_KBN"
        Me.colTAX_KBN.HeaderText = "税区分"
        Me.colTAX_KBN.MinimumWidth = 6
        Me.colTAX_KBN.Name = "colTAX_KBN"
        Me.colTAX_KBN.ReadOnly = True
        Me.colTAX_KBN.Width = 75
        '
        'colTAX_RATE
        '
        Me.colTAX_RATE.DataPropertyName = "TAX_RATE"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.colTAX_RATE.DefaultCellStyle = DataGridViewCellStyle6
        Me.colTAX_RATE.HeaderText = "税率"
        Me.colTAX_RATE.MinimumWidth = 6
        Me.colTAX_RATE.Name = "colTAX_RATE"
        Me.colTAX_RATE.ReadOnly = True
        Me.colTAX_RATE.Width = 60
        '
        'colTAX_GAKU
        '
        Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        DataGridViewCellStyle7.NullValue = Nothing
        Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle7
        Me.colTAX_GAKU.HeaderText = "税額"
        Me.colTAX_GAKU.MinimumWidth = 6
        Me.colTAX_GAKU.Name = "colTAX_GAKU"
        Me.colTAX_GAKU.ReadOnly = True
        Me.colTAX_GAKU.Width = 80
        '
        'colSOUSAI_FLG
        '
        Me.colSOUSAI_FLG.DataPropertyName = "SOUSAI_FLG"
        Me.colSOUSAI_FLG.HeaderText = "相殺"
        Me.colSOUSAI_FLG.MinimumWidth = 6
        Me.colSOUSAI_FLG.Name = "colSOUSAI_FLG"
        Me.colSOUSAI_FLG.ReadOnly = True
        Me.colSOUSAI_FLG.Width = 80
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MinimumWidth = 6
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 107
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋番号"
        Me.colROOM_NO.MinimumWidth = 6
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        Me.colROOM_NO.Width = 86
        '
        'colSOKIN_END_FLG
        '
        Me.colSOKIN_END_FLG.DataPropertyName = "SOKIN_END_FLG"
        Me.colSOKIN_END_FLG.HeaderText = "送金済みフラグ"
        Me.colSOKIN_END_FLG.MinimumWidth = 6
        Me.colSOKIN_END_FLG.Name = "colSOKIN_END_FLG"
        Me.colSOKIN_END_FLG.ReadOnly = True
        Me.colSOKIN_END_FLG.Width = 125
        '
        'colPAY_ID
        '
        Me.colPAY_ID.DataPropertyName = "PAY_ID"
        Me.colPAY_ID.HeaderText = "支払ID"
        Me.colPAY_ID.MinimumWidth = 6
        Me.colPAY_ID.Name = "colPAY_ID"
        Me.colPAY_ID.ReadOnly = True
        Me.colPAY_ID.Visible = False
        Me.colPAY_ID.Width = 125
        '
        'colPAYEE_ID
        '
        Me.colPAYEE_ID.DataPropertyName = "PAYEE_ID"
        Me.colPAYEE_ID.HeaderText = "支払先ID"
        Me.colPAYEE_ID.MinimumWidth = 6
        Me.colPAYEE_ID.Name = "colPAYEE_ID"
        Me.colPAYEE_ID.ReadOnly = True
        Me.colPAYEE_ID.Visible = False
        Me.colPAYEE_ID.Width = 125
        '
        'btnDel
        '
        Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(1137, 559)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 16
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
        Me.btnUpd.Location = New System.Drawing.Point(1011, 559)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 15
        Me.btnUpd.Text = "更新"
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
        Me.btnIns.Location = New System.Drawing.Point(885, 559)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 14
        Me.btnIns.Text = "登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(883, 130)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 7
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(883, 130)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 6
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(352, 163)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(123, 27)
        Me.lblBUKKEN_ID.TabIndex = 9
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(1040, 130)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New System.Drawing.Size(129, 27)
        Me.lblROOM_ID.TabIndex = 6
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.Visible = False
        '
        'lblPAY_KBN
        '
        Me.lblPAY_KBN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPAY_KBN.Location = New System.Drawing.Point(481, 63)
        Me.lblPAY_KBN.Name = "lblPAY_KBN"
        Me.lblPAY_KBN.Size = New System.Drawing.Size(100, 24)
        Me.lblPAY_KBN.TabIndex = 207
        Me.lblPAY_KBN.Text = "支払区分"
        Me.lblPAY_KBN.Visible = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(119, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 208
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'lblKY_SEQ
        '
        Me.lblKY_SEQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKY_SEQ.Location = New System.Drawing.Point(258, 163)
        Me.lblKY_SEQ.Name = "lblKY_SEQ"
        Me.lblKY_SEQ.Size = New System.Drawing.Size(88, 27)
        Me.lblKY_SEQ.TabIndex = 209
        Me.lblKY_SEQ.Text = "契約連番"
        Me.lblKY_SEQ.Visible = False
        '
        'frmJishashiharaiList
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 611)
        Me.Controls.Add(Me.lblKY_SEQ)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.lblPAY_KBN)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Controls.Add(Me.dgvShiharaiList)
        Me.Controls.Add(Me.btnKeiyaku)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.lblPAYEE_MEI)
        Me.Controls.Add(Me.btnPayee)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtPAYEE_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.grpPAY_KBN)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnLst)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmJishashiharaiList"
        Me.Text = "自社支払一覧"
        Me.grpPAY_KBN.ResumeLayout(False)
        Me.grpPAY_KBN.PerformLayout()
        CType(Me.dgvShiharaiList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents grpPAY_KBN As GroupBox
    Friend WithEvents optGyosha As RadioButton
    Friend WithEvents optYanushi As RadioButton
    Friend WithEvents optKys As RadioButton
    Friend WithEvents optAll As RadioButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtPAYEE_ID As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents btnPayee As Button
    Friend WithEvents lblPAYEE_MEI As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnBukken As Button
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnKeiyaku As Button
    Friend WithEvents dgvShiharaiList As DataGridView
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents lblPAY_KBN As Label
    Friend WithEvents colNYUKIN_ITEM_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_NO As DataGridViewTextBoxColumn
    Friend WithEvents lblRow As Label
    Friend WithEvents lblKY_SEQ As Label
    Friend WithEvents colPAY_MONTH As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_YOTEI_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colPATEE_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_RATE As DataGridViewTextBoxColumn
    Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colSOUSAI_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_END_FLG As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_ID As DataGridViewTextBoxColumn
    Friend WithEvents colPAYEE_ID As DataGridViewTextBoxColumn
End Class
