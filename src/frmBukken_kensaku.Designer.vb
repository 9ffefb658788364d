<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBukken_kensaku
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.lblTantoID = New System.Windows.Forms.Label()
        Me.txtTANTO_ID = New System.Windows.Forms.TextBox()
        Me.lblBukkenMeiKana = New System.Windows.Forms.Label()
        Me.txtBUKKEN_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.lblOwnerID = New System.Windows.Forms.Label()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.lblBukkenMei = New System.Windows.Forms.Label()
        Me.txtBUKKEN_MEI = New System.Windows.Forms.TextBox()
        Me.lblBukkenNO = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnOwnerSearch = New System.Windows.Forms.Button()
        Me.btnUserSearch = New System.Windows.Forms.Button()
        Me.dgvBukkenList = New System.Windows.Forms.DataGridView()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.lblTANTO_MEI = New System.Windows.Forms.Label()
        Me.lblOWNER_MEI = New System.Windows.Forms.Label()
        Me.chkTaisho = New System.Windows.Forms.CheckBox()
        Me.colBUKKEN_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_CLASS = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWN_END_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colOWNER_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvBukkenList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(849, 13)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 9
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
        Me.btnSearch.Location = New System.Drawing.Point(597, 13)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 7
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'lblTantoID
        '
        Me.lblTantoID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTantoID.Location = New System.Drawing.Point(469, 134)
        Me.lblTantoID.Name = "lblTantoID"
        Me.lblTantoID.Size = New System.Drawing.Size(74, 27)
        Me.lblTantoID.TabIndex = 5
        Me.lblTantoID.Text = "物件担当者"
        Me.lblTantoID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_ID
        '
        Me.txtTANTO_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtTANTO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTANTO_ID.Location = New System.Drawing.Point(558, 134)
        Me.txtTANTO_ID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtTANTO_ID.MaxLength = 20
        Me.txtTANTO_ID.Name = "txtTANTO_ID"
        Me.txtTANTO_ID.Size = New System.Drawing.Size(161, 27)
        Me.txtTANTO_ID.TabIndex = 5
        '
        'lblBukkenMeiKana
        '
        Me.lblBukkenMeiKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenMeiKana.Location = New System.Drawing.Point(469, 99)
        Me.lblBukkenMeiKana.Name = "lblBukkenMeiKana"
        Me.lblBukkenMeiKana.Size = New System.Drawing.Size(74, 27)
        Me.lblBukkenMeiKana.TabIndex = 2
        Me.lblBukkenMeiKana.Text = "物件名カナ"
        Me.lblBukkenMeiKana.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_MEI_KANA
        '
        Me.txtBUKKEN_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtBUKKEN_MEI_KANA.Location = New System.Drawing.Point(558, 99)
        Me.txtBUKKEN_MEI_KANA.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBUKKEN_MEI_KANA.MaxLength = 100
        Me.txtBUKKEN_MEI_KANA.Name = "txtBUKKEN_MEI_KANA"
        Me.txtBUKKEN_MEI_KANA.Size = New System.Drawing.Size(394, 27)
        Me.txtBUKKEN_MEI_KANA.TabIndex = 2
        '
        'lblOwnerID
        '
        Me.lblOwnerID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblOwnerID.Location = New System.Drawing.Point(25, 134)
        Me.lblOwnerID.Name = "lblOwnerID"
        Me.lblOwnerID.Size = New System.Drawing.Size(50, 27)
        Me.lblOwnerID.TabIndex = 3
        Me.lblOwnerID.Text = "家主ID"
        Me.lblOwnerID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(92, 134)
        Me.txtOWNER_ID.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 3
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblBukkenMei
        '
        Me.lblBukkenMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenMei.Location = New System.Drawing.Point(25, 99)
        Me.lblBukkenMei.Name = "lblBukkenMei"
        Me.lblBukkenMei.Size = New System.Drawing.Size(48, 27)
        Me.lblBukkenMei.TabIndex = 1
        Me.lblBukkenMei.Text = "物件名"
        Me.lblBukkenMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_MEI
        '
        Me.txtBUKKEN_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtBUKKEN_MEI.Location = New System.Drawing.Point(92, 99)
        Me.txtBUKKEN_MEI.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBUKKEN_MEI.MaxLength = 100
        Me.txtBUKKEN_MEI.Name = "txtBUKKEN_MEI"
        Me.txtBUKKEN_MEI.Size = New System.Drawing.Size(362, 27)
        Me.txtBUKKEN_MEI.TabIndex = 1
        '
        'lblBukkenNO
        '
        Me.lblBukkenNO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukkenNO.Location = New System.Drawing.Point(25, 64)
        Me.lblBukkenNO.Name = "lblBukkenNO"
        Me.lblBukkenNO.Size = New System.Drawing.Size(61, 27)
        Me.lblBukkenNO.TabIndex = 0
        Me.lblBukkenNO.Text = "物件番号"
        Me.lblBukkenNO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(92, 64)
        Me.txtBUKKEN_NO.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 0
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnOwnerSearch
        '
        Me.btnOwnerSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwnerSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwnerSearch.Location = New System.Drawing.Point(198, 134)
        Me.btnOwnerSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnOwnerSearch.Name = "btnOwnerSearch"
        Me.btnOwnerSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnOwnerSearch.TabIndex = 4
        Me.btnOwnerSearch.Text = "🔍"
        Me.btnOwnerSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwnerSearch.UseVisualStyleBackColor = True
        '
        'btnUserSearch
        '
        Me.btnUserSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUserSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUserSearch.Location = New System.Drawing.Point(725, 134)
        Me.btnUserSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnUserSearch.Name = "btnUserSearch"
        Me.btnUserSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnUserSearch.TabIndex = 6
        Me.btnUserSearch.Text = "🔍"
        Me.btnUserSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUserSearch.UseVisualStyleBackColor = True
        '
        'dgvBukkenList
        '
        Me.dgvBukkenList.AllowUserToAddRows = False
        Me.dgvBukkenList.AllowUserToDeleteRows = False
        Me.dgvBukkenList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Top) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvBukkenList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvBukkenList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBukkenList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvBukkenList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvBukkenList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_NO, Me.colBUKKEN_MEI, Me.colBUKKEN_MEI_KANA, Me.colOWN_CLASS, Me.colOWNER_MEI, Me.colOWN_END_DATE, Me.colTANTO_MEI, Me.colBUKKEN_ID, Me.colOWNER_ID, Me.colTANTO_ID})
        Me.dgvBukkenList.EnableHeadersVisualStyles = False
        Me.dgvBukkenList.Location = New System.Drawing.Point(25, 190)
        Me.dgvBukkenList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvBukkenList.MultiSelect = False
        Me.dgvBukkenList.Name = "dgvBukkenList"
        Me.dgvBukkenList.ReadOnly = True
        Me.dgvBukkenList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        Me.dgvBukkenList.RowHeadersVisible = False
        Me.dgvBukkenList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvBukkenList.RowTemplate.Height = 25
        Me.dgvBukkenList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBukkenList.ShowCellToolTips = False
        Me.dgvBukkenList.Size = New System.Drawing.Size(930, 351)
        Me.dgvBukkenList.TabIndex = 61
        Me.dgvBukkenList.TabStop = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(723, 13)
        Me.btnClear.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 8
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'lblTANTO_MEI
        '
        Me.lblTANTO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTANTO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTANTO_MEI.Location = New System.Drawing.Point(758, 134)
        Me.lblTANTO_MEI.Name = "lblTANTO_MEI"
        Me.lblTANTO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTANTO_MEI.Size = New System.Drawing.Size(194, 27)
        Me.lblTANTO_MEI.TabIndex = 6
        Me.lblTANTO_MEI.Text = "  "
        Me.lblTANTO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOWNER_MEI
        '
        Me.lblOWNER_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(231, 134)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(223, 27)
        Me.lblOWNER_MEI.TabIndex = 4
        Me.lblOWNER_MEI.Text = "  "
        Me.lblOWNER_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkTaisho
        '
        Me.chkTaisho.AutoSize = True
        Me.chkTaisho.Font = New System.Drawing.Font("メイリオ", 8.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.chkTaisho.Location = New System.Drawing.Point(558, 68)
        Me.chkTaisho.Name = "chkTaisho"
        Me.chkTaisho.Size = New System.Drawing.Size(115, 21)
        Me.chkTaisho.TabIndex = 116
        Me.chkTaisho.Text = "管理外も表示する"
        Me.chkTaisho.UseVisualStyleBackColor = True
        '
        'colBUKKEN_NO
        '
        Me.colBUKKEN_NO.DataPropertyName = "BUKKEN_NO"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.colBUKKEN_NO.DefaultCellStyle = DataGridViewCellStyle2
        Me.colBUKKEN_NO.HeaderText = "物件番号"
        Me.colBUKKEN_NO.MaxInputLength = 9
        Me.colBUKKEN_NO.Name = "colBUKKEN_NO"
        Me.colBUKKEN_NO.ReadOnly = True
        Me.colBUKKEN_NO.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBUKKEN_NO.Width = 80
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件名"
        Me.colBUKKEN_MEI.MaxInputLength = 200
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 300
        '
        'colBUKKEN_MEI_KANA
        '
        Me.colBUKKEN_MEI_KANA.DataPropertyName = "BUKKEN_MEI_KANA"
        Me.colBUKKEN_MEI_KANA.HeaderText = "物件カナ"
        Me.colBUKKEN_MEI_KANA.Name = "colBUKKEN_MEI_KANA"
        Me.colBUKKEN_MEI_KANA.ReadOnly = True
        Me.colBUKKEN_MEI_KANA.Width = 135
        '
        'colOWN_CLASS
        '
        Me.colOWN_CLASS.DataPropertyName = "OWN_CLASS_MEI"
        Me.colOWN_CLASS.HeaderText = "所有形態"
        Me.colOWN_CLASS.Name = "colOWN_CLASS"
        Me.colOWN_CLASS.ReadOnly = True
        Me.colOWN_CLASS.Width = 80
        '
        'colOWNER_MEI
        '
        Me.colOWNER_MEI.DataPropertyName = "OWNER_MEI"
        Me.colOWNER_MEI.HeaderText = "家主名"
        Me.colOWNER_MEI.Name = "colOWNER_MEI"
        Me.colOWNER_MEI.ReadOnly = True
        Me.colOWNER_MEI.Width = 150
        '
        'colOWN_END_DATE
        '
        Me.colOWN_END_DATE.DataPropertyName = "OWN_END_DATE"
        Me.colOWN_END_DATE.HeaderText = "所有終了日"
        Me.colOWN_END_DATE.MaxInputLength = 10
        Me.colOWN_END_DATE.Name = "colOWN_END_DATE"
        Me.colOWN_END_DATE.ReadOnly = True
        Me.colOWN_END_DATE.Width = 90
        '
        'colTANTO_MEI
        '
        Me.colTANTO_MEI.DataPropertyName = "TANTO_MEI"
        Me.colTANTO_MEI.HeaderText = "担当者"
        Me.colTANTO_MEI.Name = "colTANTO_MEI"
        Me.colTANTO_MEI.ReadOnly = True
        Me.colTANTO_MEI.Width = 75
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.ReadOnly = True
        Me.colBUKKEN_ID.Visible = False
        '
        'colOWNER_ID
        '
        Me.colOWNER_ID.DataPropertyName = "OWNER_ID"
        Me.colOWNER_ID.HeaderText = "家主ID"
        Me.colOWNER_ID.Name = "colOWNER_ID"
        Me.colOWNER_ID.ReadOnly = True
        Me.colOWNER_ID.Visible = False
        '
        'colTANTO_ID
        '
        Me.colTANTO_ID.DataPropertyName = "TANTO_ID"
        Me.colTANTO_ID.HeaderText = "担当者ID"
        Me.colTANTO_ID.Name = "colTANTO_ID"
        Me.colTANTO_ID.ReadOnly = True
        Me.colTANTO_ID.Visible = False
        '
        'frmBukken_kensaku
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(984, 561)
        Me.Controls.Add(Me.chkTaisho)
        Me.Controls.Add(Me.lblOWNER_MEI)
        Me.Controls.Add(Me.lblTANTO_MEI)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.dgvBukkenList)
        Me.Controls.Add(Me.btnUserSearch)
        Me.Controls.Add(Me.btnOwnerSearch)
        Me.Controls.Add(Me.lblBukkenNO)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.lblTantoID)
        Me.Controls.Add(Me.txtTANTO_ID)
        Me.Controls.Add(Me.lblBukkenMeiKana)
        Me.Controls.Add(Me.txtBUKKEN_MEI_KANA)
        Me.Controls.Add(Me.lblOwnerID)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.lblBukkenMei)
        Me.Controls.Add(Me.txtBUKKEN_MEI)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmBukken_kensaku"
        Me.Text = "物件検索"
        CType(Me.dgvBukkenList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnEnd As Windows.Forms.Button
    Friend WithEvents btnSearch As Windows.Forms.Button
    Friend WithEvents lblTantoID As Windows.Forms.Label
    Friend WithEvents lblBukkenMeiKana As Windows.Forms.Label
    Friend WithEvents lblOwnerID As Windows.Forms.Label
    Friend WithEvents lblBukkenMei As Windows.Forms.Label
    Friend WithEvents lblBukkenNO As Windows.Forms.Label
    Friend WithEvents btnOwnerSearch As Windows.Forms.Button
    Friend WithEvents btnUserSearch As Windows.Forms.Button
    Friend WithEvents dgvBukkenList As Windows.Forms.DataGridView
    Friend WithEvents btnClear As Windows.Forms.Button
    Friend WithEvents lblTANTO_MEI As Windows.Forms.Label
    Friend WithEvents lblOWNER_MEI As Windows.Forms.Label
    Friend WithEvents txtTANTO_ID As Windows.Forms.TextBox
    Friend WithEvents txtBUKKEN_MEI_KANA As Windows.Forms.TextBox
    Friend WithEvents txtOWNER_ID As Windows.Forms.TextBox
    Friend WithEvents txtBUKKEN_MEI As Windows.Forms.TextBox
    Friend WithEvents txtBUKKEN_NO As Windows.Forms.TextBox
    Friend WithEvents chkTaisho As Windows.Forms.CheckBox
    Friend WithEvents colBUKKEN_NO As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI_KANA As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWN_CLASS As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWN_END_DATE As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colOWNER_ID As Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_ID As Windows.Forms.DataGridViewTextBoxColumn
End Class
