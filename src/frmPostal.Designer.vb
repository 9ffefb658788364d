<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPostal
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
        Dim DataGridViewCellStyle7 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As DataGridViewCellStyle = New DataGridViewCellStyle()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.lblTodofuken = New System.Windows.Forms.Label()
        Me.lblPostalCD = New System.Windows.Forms.Label()
        Me.cmbPREF = New System.Windows.Forms.ComboBox()
        Me.lblCity = New System.Windows.Forms.Label()
        Me.dgvPostalList = New System.Windows.Forms.DataGridView()
        Me.colPOST_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPREF = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCITY = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTOWN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colAZA_CHOME = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colADDR_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPREF_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colCITY_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTOWN_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.lblTown = New System.Windows.Forms.Label()
        Me.txtCITY = New System.Windows.Forms.TextBox()
        Me.txtTOWN = New System.Windows.Forms.TextBox()
        CType(Me.dgvPostalList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnSearch
        '
        Me.btnSearch.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(631, 13)
        Me.btnSearch.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 4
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
        Me.btnEnd.Location = New System.Drawing.Point(757, 13)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 5
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'lblTodofuken
        '
        Me.lblTodofuken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTodofuken.Location = New System.Drawing.Point(25, 99)
        Me.lblTodofuken.Name = "lblTodofuken"
        Me.lblTodofuken.Size = New System.Drawing.Size(61, 28)
        Me.lblTodofuken.TabIndex = 1
        Me.lblTodofuken.Text = "都道府県"
        Me.lblTodofuken.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblPostalCD
        '
        Me.lblPostalCD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblPostalCD.Location = New System.Drawing.Point(25, 64)
        Me.lblPostalCD.Name = "lblPostalCD"
        Me.lblPostalCD.Size = New System.Drawing.Size(61, 27)
        Me.lblPostalCD.TabIndex = 0
        Me.lblPostalCD.Text = "郵便番号"
        Me.lblPostalCD.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbPREF
        '
        Me.cmbPREF.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbPREF.FormattingEnabled = True
        Me.cmbPREF.Location = New System.Drawing.Point(137, 99)
        Me.cmbPREF.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.cmbPREF.Name = "cmbPREF"
        Me.cmbPREF.Size = New System.Drawing.Size(100, 28)
        Me.cmbPREF.TabIndex = 1
        '
        'lblCity
        '
        Me.lblCity.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblCity.Location = New System.Drawing.Point(25, 134)
        Me.lblCity.Name = "lblCity"
        Me.lblCity.Size = New System.Drawing.Size(61, 27)
        Me.lblCity.TabIndex = 2
        Me.lblCity.Text = "市区町村"
        Me.lblCity.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvPostalList
        '
        Me.dgvPostalList.AllowUserToAddRows = False
        Me.dgvPostalList.AllowUserToDeleteRows = False
        Me.dgvPostalList.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvPostalList.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvPostalList.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPostalList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvPostalList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvPostalList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPOST_CD, Me.colPREF, Me.colCITY, Me.colTOWN, Me.colAZA_CHOME, Me.colADDR_CD, Me.colPREF_CD, Me.colCITY_CD, Me.colTOWN_CD})
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvPostalList.DefaultCellStyle = DataGridViewCellStyle8
        Me.dgvPostalList.EnableHeadersVisualStyles = False
        Me.dgvPostalList.Location = New System.Drawing.Point(25, 213)
        Me.dgvPostalList.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.dgvPostalList.MultiSelect = False
        Me.dgvPostalList.Name = "dgvPostalList"
        Me.dgvPostalList.ReadOnly = True
        Me.dgvPostalList.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle9.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle9.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle9.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle9.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle9.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvPostalList.RowHeadersDefaultCellStyle = DataGridViewCellStyle9
        Me.dgvPostalList.RowHeadersVisible = False
        Me.dgvPostalList.RowTemplate.Height = 25
        Me.dgvPostalList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvPostalList.ShowCellToolTips = False
        Me.dgvPostalList.Size = New System.Drawing.Size(837, 322)
        Me.dgvPostalList.TabIndex = 32
        Me.dgvPostalList.TabStop = False
        '
        'colPOST_CD
        '
        Me.colPOST_CD.DataPropertyName = "POST_CD"
        Me.colPOST_CD.HeaderText = "郵便番号"
        Me.colPOST_CD.MaxInputLength = 10
        Me.colPOST_CD.Name = "colPOST_CD"
        Me.colPOST_CD.ReadOnly = True
        '
        'colPREF
        '
        Me.colPREF.DataPropertyName = "PREF"
        Me.colPREF.HeaderText = "都道府県"
        Me.colPREF.Name = "colPREF"
        Me.colPREF.ReadOnly = True
        Me.colPREF.Width = 130
        '
        'colCITY
        '
        Me.colCITY.DataPropertyName = "CITY"
        Me.colCITY.HeaderText = "市区町村"
        Me.colCITY.Name = "colCITY"
        Me.colCITY.ReadOnly = True
        Me.colCITY.Width = 170
        '
        'colTOWN
        '
        Me.colTOWN.DataPropertyName = "TOWN"
        Me.colTOWN.HeaderText = "町域"
        Me.colTOWN.Name = "colTOWN"
        Me.colTOWN.ReadOnly = True
        Me.colTOWN.Width = 170
        '
        'colAZA_CHOME
        '
        Me.colAZA_CHOME.DataPropertyName = "AZA_CHOME"
        Me.colAZA_CHOME.HeaderText = "字丁目"
        Me.colAZA_CHOME.Name = "colAZA_CHOME"
        Me.colAZA_CHOME.ReadOnly = True
        Me.colAZA_CHOME.Width = 247
        '
        'colADDR_CD
        '
        Me.colADDR_CD.DataPropertyName = "ADDR_CD"
        Me.colADDR_CD.HeaderText = "住所CD"
        Me.colADDR_CD.Name = "colADDR_CD"
        Me.colADDR_CD.ReadOnly = True
        Me.colADDR_CD.Visible = False
        '
        'colPREF_CD
        '
        Me.colPREF_CD.DataPropertyName = "PREF_CD"
        Me.colPREF_CD.HeaderText = "都道府県CD"
        Me.colPREF_CD.Name = "colPREF_CD"
        Me.colPREF_CD.ReadOnly = True
        Me.colPREF_CD.Visible = False
        '
        'colCITY_CD
        '
        Me.colCITY_CD.DataPropertyName = "CITY_CD"
        Me.colCITY_CD.HeaderText = "市区町村CD"
        Me.colCITY_CD.Name = "colCITY_CD"
        Me.colCITY_CD.ReadOnly = True
        Me.colCITY_CD.Visible = False
        '
        'colTOWN_CD
        '
        Me.colTOWN_CD.DataPropertyName = "TOWN_CD"
        Me.colTOWN_CD.HeaderText = "町域CD"
        Me.colTOWN_CD.Name = "colTOWN_CD"
        Me.colTOWN_CD.ReadOnly = True
        Me.colTOWN_CD.Visible = False
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.Location = New System.Drawing.Point(137, 64)
        Me.txtPOST_CD.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 0
        '
        'lblTown
        '
        Me.lblTown.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblTown.Location = New System.Drawing.Point(25, 167)
        Me.lblTown.Name = "lblTown"
        Me.lblTown.Size = New System.Drawing.Size(35, 27)
        Me.lblTown.TabIndex = 3
        Me.lblTown.Text = "町域"
        Me.lblTown.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtCITY
        '
        Me.txtCITY.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtCITY.Location = New System.Drawing.Point(137, 134)
        Me.txtCITY.MaxLength = 12
        Me.txtCITY.Name = "txtCITY"
        Me.txtCITY.Size = New System.Drawing.Size(200, 27)
        Me.txtCITY.TabIndex = 2
        '
        'txtTOWN
        '
        Me.txtTOWN.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtTOWN.Location = New System.Drawing.Point(137, 167)
        Me.txtTOWN.MaxLength = 21
        Me.txtTOWN.Name = "txtTOWN"
        Me.txtTOWN.Size = New System.Drawing.Size(200, 27)
        Me.txtTOWN.TabIndex = 3
        '
        'frmPostal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(884, 561)
        Me.Controls.Add(Me.txtTOWN)
        Me.Controls.Add(Me.txtCITY)
        Me.Controls.Add(Me.lblTown)
        Me.Controls.Add(Me.txtPOST_CD)
        Me.Controls.Add(Me.dgvPostalList)
        Me.Controls.Add(Me.cmbPREF)
        Me.Controls.Add(Me.lblCity)
        Me.Controls.Add(Me.lblTodofuken)
        Me.Controls.Add(Me.lblPostalCD)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnSearch)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmPostal"
        Me.Text = "郵便番号検索"
        CType(Me.dgvPostalList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents lblTodofuken As Label
    Friend WithEvents lblPostalCD As Label
    Friend WithEvents cmbPREF As ComboBox
    Friend WithEvents lblCity As Label
    Friend WithEvents dgvPostalList As DataGridView
    Friend WithEvents txtPOST_CD As MaskedTextBox
    Friend WithEvents lblTown As Label
    Friend WithEvents colPOST_CD As DataGridViewTextBoxColumn
    Friend WithEvents colPREF As DataGridViewTextBoxColumn
    Friend WithEvents colCITY As DataGridViewTextBoxColumn
    Friend WithEvents colTOWN As DataGridViewTextBoxColumn
    Friend WithEvents colAZA_CHOME As DataGridViewTextBoxColumn
    Friend WithEvents colADDR_CD As DataGridViewTextBoxColumn
    Friend WithEvents colPREF_CD As DataGridViewTextBoxColumn
    Friend WithEvents colCITY_CD As DataGridViewTextBoxColumn
    Friend WithEvents colTOWN_CD As DataGridViewTextBoxColumn
    Friend WithEvents txtCITY As TextBox
    Friend WithEvents txtTOWN As TextBox
End Class
