Partial Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart7()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle19 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle20 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle21 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle22 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle23 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle24 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle25 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle26 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle27 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle28 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle29 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle30 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle31 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle32 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.dgvKoshin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKoshin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKoshin_Nyukin, Me.txtKoshin_Sokin, Me.txtKoshin_Tesuryo, Me.chkKoshin_Taino})
        Me.dgvKoshin.EnableHeadersVisualStyles = False
        Me.dgvKoshin.Location = New System.Drawing.Point(18, 308)
        Me.dgvKoshin.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKoshin.Name = "dgvKoshin"
        Me.dgvKoshin.RowHeadersWidth = 30
        Me.dgvKoshin.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKoshin.RowTemplate.Height = 29
        Me.dgvKoshin.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKoshin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKoshin.Size = New System.Drawing.Size(464, 115)
        Me.dgvKoshin.TabIndex = 17
        Me.dgvKoshin.TabStop = False
        '
        'cmbKoshin_Nyukin
        '
        Me.cmbKoshin_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKoshin_Nyukin.HeaderText = "入金項目"
        Me.cmbKoshin_Nyukin.MinimumWidth = 6
        Me.cmbKoshin_Nyukin.Name = "cmbKoshin_Nyukin"
        Me.cmbKoshin_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKoshin_Nyukin.Width = 125
        '
        'txtKoshin_Sokin
        '
        Me.txtKoshin_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle13.NullValue = Nothing
        Me.txtKoshin_Sokin.DefaultCellStyle = DataGridViewCellStyle13
        Me.txtKoshin_Sokin.HeaderText = "送金率(%)"
        Me.txtKoshin_Sokin.MaxInputLength = 6
        Me.txtKoshin_Sokin.MinimumWidth = 6
        Me.txtKoshin_Sokin.Name = "txtKoshin_Sokin"
        Me.txtKoshin_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Sokin.Width = 80
        '
        'txtKoshin_Tesuryo
        '
        Me.txtKoshin_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtKoshin_Tesuryo.DefaultCellStyle = DataGridViewCellStyle14
        Me.txtKoshin_Tesuryo.HeaderText = "手数料(%)"
        Me.txtKoshin_Tesuryo.MaxInputLength = 6
        Me.txtKoshin_Tesuryo.MinimumWidth = 6
        Me.txtKoshin_Tesuryo.Name = "txtKoshin_Tesuryo"
        Me.txtKoshin_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKoshin_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKoshin_Tesuryo.Width = 80
        '
        'chkKoshin_Taino
        '
        Me.chkKoshin_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKoshin_Taino.HeaderText = "滞納保障"
        Me.chkKoshin_Taino.MinimumWidth = 6
        Me.chkKoshin_Taino.Name = "chkKoshin_Taino"
        Me.chkKoshin_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKoshin_Taino.Width = 90
        '
        'Label76
        '
        Me.Label76.BackColor = System.Drawing.Color.SeaGreen
        Me.Label76.ForeColor = System.Drawing.Color.White
        Me.Label76.Location = New System.Drawing.Point(2, 284)
        Me.Label76.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label76.Name = "Label76"
        Me.Label76.Size = New System.Drawing.Size(1100, 22)
        Me.Label76.TabIndex = 16
        Me.Label76.Text = "更新"
        Me.Label76.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvKeiyaku_koujo
        '
        Me.dgvKeiyaku_koujo.AllowUserToResizeRows = False
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle15.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle15.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle15.NullValue = Nothing
        DataGridViewCellStyle15.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle15.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvKeiyaku_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle15
        Me.dgvKeiyaku_koujo.ColumnHeadersHeight = 29
        Me.dgvKeiyaku_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyaku_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyaku_Koujo_Nyukin, Me.txtKeiyaku_Koujo_Koujo, Me.cmbKeiyaku_Koujo_Zeikubun, Me.cmbKeiyaku_Koujo_Zeiritsu, Me.txtKeiyaku_Koujo_Zeigaku})
        Me.dgvKeiyaku_koujo.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku_koujo.Location = New System.Drawing.Point(490, 167)
        Me.dgvKeiyaku_koujo.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyaku_koujo.Name = "dgvKeiyaku_koujo"
        Me.dgvKeiyaku_koujo.RowHeadersWidth = 30
        Me.dgvKeiyaku_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyaku_koujo.RowTemplate.Height = 29
        Me.dgvKeiyaku_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKeiyaku_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku_koujo.Size = New System.Drawing.Size(612, 115)
        Me.dgvKeiyaku_koujo.TabIndex = 15
        Me.dgvKeiyaku_koujo.TabStop = False
        '
        'cmbKeiyaku_Koujo_Nyukin
        '
        Me.cmbKeiyaku_Koujo_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Koujo_Nyukin.DropDownWidth = 150
        Me.cmbKeiyaku_Koujo_Nyukin.HeaderText = "入金項目"
        Me.cmbKeiyaku_Koujo_Nyukin.MinimumWidth = 6
        Me.cmbKeiyaku_Koujo_Nyukin.Name = "cmbKeiyaku_Koujo_Nyukin"
        Me.cmbKeiyaku_Koujo_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Koujo_Nyukin.Width = 125
        '
        'txtKeiyaku_Koujo_Koujo
        '
        Me.txtKeiyaku_Koujo_Koujo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle16.Format = "#,0"
        DataGridViewCellStyle16.NullValue = Nothing
        Me.txtKeiyaku_Koujo_Koujo.DefaultCellStyle = DataGridViewCellStyle16
        Me.txtKeiyaku_Koujo_Koujo.HeaderText = "控除額"
        Me.txtKeiyaku_Koujo_Koujo.MaxInputLength = 9
        Me.txtKeiyaku_Koujo_Koujo.MinimumWidth = 6
        Me.txtKeiyaku_Koujo_Koujo.Name = "txtKeiyaku_Koujo_Koujo"
        Me.txtKeiyaku_Koujo_Koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Koujo_Koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Koujo_Koujo.Width = 125
        '
        'cmbKeiyaku_Koujo_Zeikubun
        '
        Me.cmbKeiyaku_Koujo_Zeikubun.HeaderText = "税区分"
        Me.cmbKeiyaku_Koujo_Zeikubun.MinimumWidth = 6
        Me.cmbKeiyaku_Koujo_Zeikubun.Name = "cmbKeiyaku_Koujo_Zeikubun"
        Me.cmbKeiyaku_Koujo_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Koujo_Zeikubun.Width = 80
        '
        'cmbKeiyaku_Koujo_Zeiritsu
        '
        Me.cmbKeiyaku_Koujo_Zeiritsu.HeaderText = "税率"
        Me.cmbKeiyaku_Koujo_Zeiritsu.MinimumWidth = 6
        Me.cmbKeiyaku_Koujo_Zeiritsu.Name = "cmbKeiyaku_Koujo_Zeiritsu"
        Me.cmbKeiyaku_Koujo_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Koujo_Zeiritsu.Width = 80
        '
        'txtKeiyaku_Koujo_Zeigaku
        '
        Me.txtKeiyaku_Koujo_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle17.Format = "#,0"
        DataGridViewCellStyle17.NullValue = Nothing
        Me.txtKeiyaku_Koujo_Zeigaku.DefaultCellStyle = DataGridViewCellStyle17
        Me.txtKeiyaku_Koujo_Zeigaku.HeaderText = "税額"
        Me.txtKeiyaku_Koujo_Zeigaku.MaxInputLength = 9
        Me.txtKeiyaku_Koujo_Zeigaku.MinimumWidth = 6
        Me.txtKeiyaku_Koujo_Zeigaku.Name = "txtKeiyaku_Koujo_Zeigaku"
        Me.txtKeiyaku_Koujo_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Koujo_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Koujo_Zeigaku.Width = 125
        '
        'dgvKeiyaku
        '
        Me.dgvKeiyaku.AllowUserToResizeRows = False
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle18.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle18.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle18.NullValue = Nothing
        DataGridViewCellStyle18.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle18.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        Me.dgvKeiyaku.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle18
        Me.dgvKeiyaku.ColumnHeadersHeight = 29
        Me.dgvKeiyaku.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyaku.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyaku_Nyukin, Me.txtKeiyaku_Sokin, Me.txtKeiyaku_Tesuryo, Me.chkKeiyaku_Taino})
        Me.dgvKeiyaku.EnableHeadersVisualStyles = False
        Me.dgvKeiyaku.Location = New System.Drawing.Point(20, 167)
        Me.dgvKeiyaku.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyaku.Name = "dgvKeiyaku"
        Me.dgvKeiyaku.RowHeadersWidth = 30
        Me.dgvKeiyaku.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyaku.RowTemplate.Height = 29
        Me.dgvKeiyaku.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKeiyaku.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyaku.Size = New System.Drawing.Size(462, 115)
        Me.dgvKeiyaku.TabIndex = 14
        Me.dgvKeiyaku.TabStop = False
        '
        'cmbKeiyaku_Nyukin
        '
        Me.cmbKeiyaku_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyaku_Nyukin.DropDownWidth = 150
        Me.cmbKeiyaku_Nyukin.HeaderText = "入金項目"
        Me.cmbKeiyaku_Nyukin.MinimumWidth = 6
        Me.cmbKeiyaku_Nyukin.Name = "cmbKeiyaku_Nyukin"
        Me.cmbKeiyaku_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyaku_Nyukin.Width = 125
        '
        'txtKeiyaku_Sokin
        '
        Me.txtKeiyaku_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle19.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle19.NullValue = Nothing
        Me.txtKeiyaku_Sokin.DefaultCellStyle = DataGridViewCellStyle19
        Me.txtKeiyaku_Sokin.HeaderText = "送金率(%)"
        Me.txtKeiyaku_Sokin.MaxInputLength = 6
        Me.txtKeiyaku_Sokin.MinimumWidth = 6
        Me.txtKeiyaku_Sokin.Name = "txtKeiyaku_Sokin"
        Me.txtKeiyaku_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Sokin.Width = 80
        '
        'txtKeiyaku_Tesuryo
        '
        Me.txtKeiyaku_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle20.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtKeiyaku_Tesuryo.DefaultCellStyle = DataGridViewCellStyle20
        Me.txtKeiyaku_Tesuryo.HeaderText = "手数料(%)"
        Me.txtKeiyaku_Tesuryo.MaxInputLength = 6
        Me.txtKeiyaku_Tesuryo.MinimumWidth = 6
        Me.txtKeiyaku_Tesuryo.Name = "txtKeiyaku_Tesuryo"
        Me.txtKeiyaku_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyaku_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyaku_Tesuryo.Width = 80
        '
        'chkKeiyaku_Taino
        '
        Me.chkKeiyaku_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKeiyaku_Taino.HeaderText = "滞納保障"
        Me.chkKeiyaku_Taino.MinimumWidth = 6
        Me.chkKeiyaku_Taino.Name = "chkKeiyaku_Taino"
        Me.chkKeiyaku_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKeiyaku_Taino.Width = 90
        '
        'Label75
        '
        Me.Label75.BackColor = System.Drawing.Color.SeaGreen
        Me.Label75.ForeColor = System.Drawing.Color.White
        Me.Label75.Location = New System.Drawing.Point(2, 143)
        Me.Label75.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(1100, 22)
        Me.Label75.TabIndex = 13
        Me.Label75.Text = "契約"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvMaitsuki_koujo
        '
        Me.dgvMaitsuki_koujo.AllowUserToResizeRows = False
        DataGridViewCellStyle21.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle21.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle21.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle21.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle21.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle21.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMaitsuki_koujo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle21
        Me.dgvMaitsuki_koujo.ColumnHeadersHeight = 29
        Me.dgvMaitsuki_koujo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMaitsuki_koujo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbMaitsuki_Koujo_Nyukin, Me.txtMaitsuki_Koujo_Koujo, Me.cmbMaitsuki_Koujo_Zeikubun, Me.cmbMaitsuki_Koujo_Zeiritsu, Me.txtMaitsuki_Koujo_Zeigaku})
        Me.dgvMaitsuki_koujo.EnableHeadersVisualStyles = False
        Me.dgvMaitsuki_koujo.Location = New System.Drawing.Point(490, 26)
        Me.dgvMaitsuki_koujo.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvMaitsuki_koujo.Name = "dgvMaitsuki_koujo"
        Me.dgvMaitsuki_koujo.RowHeadersWidth = 30
        Me.dgvMaitsuki_koujo.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaitsuki_koujo.RowTemplate.Height = 29
        Me.dgvMaitsuki_koujo.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMaitsuki_koujo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaitsuki_koujo.Size = New System.Drawing.Size(612, 115)
        Me.dgvMaitsuki_koujo.TabIndex = 12
        Me.dgvMaitsuki_koujo.TabStop = False
        '
        'cmbMaitsuki_Koujo_Nyukin
        '
        Me.cmbMaitsuki_Koujo_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Koujo_Nyukin.DropDownWidth = 150
        Me.cmbMaitsuki_Koujo_Nyukin.HeaderText = "入金項目"
        Me.cmbMaitsuki_Koujo_Nyukin.MinimumWidth = 6
        Me.cmbMaitsuki_Koujo_Nyukin.Name = "cmbMaitsuki_Koujo_Nyukin"
        Me.cmbMaitsuki_Koujo_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Koujo_Nyukin.Width = 125
        '
        'txtMaitsuki_Koujo_Koujo
        '
        Me.txtMaitsuki_Koujo_Koujo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle22.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle22.Format = "#,0"
        DataGridViewCellStyle22.NullValue = Nothing
        Me.txtMaitsuki_Koujo_Koujo.DefaultCellStyle = DataGridViewCellStyle22
        Me.txtMaitsuki_Koujo_Koujo.HeaderText = "控除額"
        Me.txtMaitsuki_Koujo_Koujo.MaxInputLength = 9
        Me.txtMaitsuki_Koujo_Koujo.MinimumWidth = 6
        Me.txtMaitsuki_Koujo_Koujo.Name = "txtMaitsuki_Koujo_Koujo"
        Me.txtMaitsuki_Koujo_Koujo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Koujo_Koujo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Koujo_Koujo.Width = 125
        '
        'cmbMaitsuki_Koujo_Zeikubun
        '
        Me.cmbMaitsuki_Koujo_Zeikubun.HeaderText = "税区分"
        Me.cmbMaitsuki_Koujo_Zeikubun.MinimumWidth = 6
        Me.cmbMaitsuki_Koujo_Zeikubun.Name = "cmbMaitsuki_Koujo_Zeikubun"
        Me.cmbMaitsuki_Koujo_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Koujo_Zeikubun.Width = 80
        '
        'cmbMaitsuki_Koujo_Zeiritsu
        '
        Me.cmbMaitsuki_Koujo_Zeiritsu.HeaderText = "税率"
        Me.cmbMaitsuki_Koujo_Zeiritsu.MinimumWidth = 6
        Me.cmbMaitsuki_Koujo_Zeiritsu.Name = "cmbMaitsuki_Koujo_Zeiritsu"
        Me.cmbMaitsuki_Koujo_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Koujo_Zeiritsu.Width = 80
        '
        'txtMaitsuki_Koujo_Zeigaku
        '
        Me.txtMaitsuki_Koujo_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle23.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle23.Format = "#,0"
        DataGridViewCellStyle23.NullValue = Nothing
        Me.txtMaitsuki_Koujo_Zeigaku.DefaultCellStyle = DataGridViewCellStyle23
        Me.txtMaitsuki_Koujo_Zeigaku.HeaderText = "税額"
        Me.txtMaitsuki_Koujo_Zeigaku.MaxInputLength = 9
        Me.txtMaitsuki_Koujo_Zeigaku.MinimumWidth = 6
        Me.txtMaitsuki_Koujo_Zeigaku.Name = "txtMaitsuki_Koujo_Zeigaku"
        Me.txtMaitsuki_Koujo_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Koujo_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Koujo_Zeigaku.Width = 125
        '
        'dgvMaitsuki
        '
        Me.dgvMaitsuki.AllowUserToResizeRows = False
        DataGridViewCellStyle24.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle24.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle24.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle24.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle24.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle24.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle24.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMaitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle24
        Me.dgvMaitsuki.ColumnHeadersHeight = 29
        Me.dgvMaitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMaitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbMaitsuki_Nyukin, Me.txtMaitsuki_Sokin, Me.txtMaitsuki_Tesuryo, Me.chkMaitsuki_Taino})
        Me.dgvMaitsuki.EnableHeadersVisualStyles = False
        Me.dgvMaitsuki.Location = New System.Drawing.Point(20, 26)
        Me.dgvMaitsuki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvMaitsuki.Name = "dgvMaitsuki"
        Me.dgvMaitsuki.RowHeadersWidth = 30
        Me.dgvMaitsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvMaitsuki.RowTemplate.Height = 29
        Me.dgvMaitsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvMaitsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMaitsuki.Size = New System.Drawing.Size(462, 115)
        Me.dgvMaitsuki.TabIndex = 11
        Me.dgvMaitsuki.TabStop = False
        '
        'cmbMaitsuki_Nyukin
        '
        Me.cmbMaitsuki_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbMaitsuki_Nyukin.DropDownWidth = 170
        Me.cmbMaitsuki_Nyukin.HeaderText = "入金項目"
        Me.cmbMaitsuki_Nyukin.MinimumWidth = 6
        Me.cmbMaitsuki_Nyukin.Name = "cmbMaitsuki_Nyukin"
        Me.cmbMaitsuki_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbMaitsuki_Nyukin.Width = 125
        '
        'txtMaitsuki_Sokin
        '
        Me.txtMaitsuki_Sokin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle25.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle25.NullValue = Nothing
        Me.txtMaitsuki_Sokin.DefaultCellStyle = DataGridViewCellStyle25
        Me.txtMaitsuki_Sokin.HeaderText = "送金率(%)"
        Me.txtMaitsuki_Sokin.MaxInputLength = 6
        Me.txtMaitsuki_Sokin.MinimumWidth = 6
        Me.txtMaitsuki_Sokin.Name = "txtMaitsuki_Sokin"
        Me.txtMaitsuki_Sokin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Sokin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Sokin.Width = 80
        '
        'txtMaitsuki_Tesuryo
        '
        Me.txtMaitsuki_Tesuryo.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle26.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle26.NullValue = Nothing
        Me.txtMaitsuki_Tesuryo.DefaultCellStyle = DataGridViewCellStyle26
        Me.txtMaitsuki_Tesuryo.HeaderText = "手数料(%)"
        Me.txtMaitsuki_Tesuryo.MaxInputLength = 6
        Me.txtMaitsuki_Tesuryo.MinimumWidth = 6
        Me.txtMaitsuki_Tesuryo.Name = "txtMaitsuki_Tesuryo"
        Me.txtMaitsuki_Tesuryo.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtMaitsuki_Tesuryo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtMaitsuki_Tesuryo.Width = 80
        '
        'chkMaitsuki_Taino
        '
        Me.chkMaitsuki_Taino.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkMaitsuki_Taino.HeaderText = "滞納保障"
        Me.chkMaitsuki_Taino.MinimumWidth = 6
        Me.chkMaitsuki_Taino.Name = "chkMaitsuki_Taino"
        Me.chkMaitsuki_Taino.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkMaitsuki_Taino.Width = 90
        '
        'Label30
        '
        Me.Label30.BackColor = System.Drawing.Color.SeaGreen
        Me.Label30.ForeColor = System.Drawing.Color.White
        Me.Label30.Location = New System.Drawing.Point(2, 2)
        Me.Label30.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(1100, 22)
        Me.Label30.TabIndex = 10
        Me.Label30.Text = "毎月"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKys_mei
        '
        Me.lblKys_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKys_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKys_mei.Location = New System.Drawing.Point(246, 81)
        Me.lblKys_mei.Margin = New System.Windows.Forms.Padding(0)
        Me.lblKys_mei.Name = "lblKys_mei"
        Me.lblKys_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKys_mei.Size = New System.Drawing.Size(440, 25)
        Me.lblKys_mei.TabIndex = 7
        Me.lblKys_mei.Text = "契約者名"
        Me.lblKys_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_mei
        '
        Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblBukken_mei.Location = New System.Drawing.Point(221, 29)
        Me.lblBukken_mei.Margin = New System.Windows.Forms.Padding(0)
        Me.lblBukken_mei.Name = "lblBukken_mei"
        Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei.Size = New System.Drawing.Size(320, 25)
        Me.lblBukken_mei.TabIndex = 1
        Me.lblBukken_mei.Text = "物件名"
        Me.lblBukken_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKys_id
        '
        Me.txtKys_id.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKys_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKys_id.Location = New System.Drawing.Point(93, 81)
        Me.txtKys_id.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKys_id.MaxLength = 9
        Me.txtKys_id.Name = "txtKys_id"
        Me.txtKys_id.Size = New System.Drawing.Size(100, 25)
        Me.txtKys_id.TabIndex = 5
        Me.txtKys_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtRoom_no
        '
        Me.txtRoom_no.Enabled = False
        Me.txtRoom_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRoom_no.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtRoom_no.Location = New System.Drawing.Point(93, 55)
        Me.txtRoom_no.Margin = New System.Windows.Forms.Padding(0)
        Me.txtRoom_no.MaxLength = 16
        Me.txtRoom_no.Name = "txtRoom_no"
        Me.txtRoom_no.Size = New System.Drawing.Size(127, 25)
        Me.txtRoom_no.TabIndex = 2
        '
        'txtBukken_no
        '
        Me.txtBukken_no.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtBukken_no.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukken_no.Location = New System.Drawing.Point(93, 29)
        Me.txtBukken_no.Margin = New System.Windows.Forms.Padding(0)
        Me.txtBukken_no.MaxLength = 9
        Me.txtBukken_no.Name = "txtBukken_no"
        Me.txtBukken_no.Size = New System.Drawing.Size(100, 25)
        Me.txtBukken_no.TabIndex = 0
        Me.txtBukken_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(24, 81)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Padding = New System.Windows.Forms.Padding(1)
        Me.Label2.Size = New System.Drawing.Size(65, 25)
        Me.Label2.TabIndex = 5
        Me.Label2.Text = "契約者ID"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(24, 55)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Padding = New System.Windows.Forms.Padding(1)
        Me.Label1.Size = New System.Drawing.Size(63, 25)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "部屋番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label0
        '
        Me.Label0.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label0.Location = New System.Drawing.Point(24, 29)
        Me.Label0.Margin = New System.Windows.Forms.Padding(0)
        Me.Label0.Name = "Label0"
        Me.Label0.Padding = New System.Windows.Forms.Padding(1)
        Me.Label0.Size = New System.Drawing.Size(63, 25)
        Me.Label0.TabIndex = 0
        Me.Label0.Text = "物件番号"
        Me.Label0.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKys_New
        '
        Me.btnKys_New.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKys_New.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKys_New.Location = New System.Drawing.Point(220, 81)
        Me.btnKys_New.Margin = New System.Windows.Forms.Padding(0)
        Me.btnKys_New.Name = "btnKys_New"
        Me.btnKys_New.Size = New System.Drawing.Size(25, 25)
        Me.btnKys_New.TabIndex = 7
        Me.btnKys_New.Text = "登"
        Me.btnKys_New.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKys_New.UseVisualStyleBackColor = True
        '
        'txtBase_kys_id
        '
        Me.txtBase_kys_id.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle27.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtBase_kys_id.DefaultCellStyle = DataGridViewCellStyle27
        Me.txtBase_kys_id.HeaderText = "契約者ID"
        Me.txtBase_kys_id.MaxInputLength = 9
        Me.txtBase_kys_id.MinimumWidth = 6
        Me.txtBase_kys_id.Name = "txtBase_kys_id"
        Me.txtBase_kys_id.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtBase_kys_id.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtBase_kys_id.ToolTipText = "契約者ID契約者ID契約者ID契約者ID"
        Me.txtBase_kys_id.Width = 125
        '
        'btnBase_kys
        '
        Me.btnBase_kys.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle28.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle28.NullValue = "🔍"
        Me.btnBase_kys.DefaultCellStyle = DataGridViewCellStyle28
        Me.btnBase_kys.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBase_kys.HeaderText = ""
        Me.btnBase_kys.MinimumWidth = 6
        Me.btnBase_kys.Name = "btnBase_kys"
        Me.btnBase_kys.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnBase_kys.Text = "🔍"
        Me.btnBase_kys.UseColumnTextForButtonValue = True
        Me.btnBase_kys.Width = 30
        '
        'btnBase_kys_New
        '
        Me.btnBase_kys_New.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle29.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle29.NullValue = "登"
        Me.btnBase_kys_New.DefaultCellStyle = DataGridViewCellStyle29
        Me.btnBase_kys_New.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnBase_kys_New.HeaderText = ""
        Me.btnBase_kys_New.MinimumWidth = 6
        Me.btnBase_kys_New.Name = "btnBase_kys_New"
        Me.btnBase_kys_New.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnBase_kys_New.Text = "登"
        Me.btnBase_kys_New.Width = 30
        '
        'txtBase_kys_mei
        '
        Me.txtBase_kys_mei.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle30.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.txtBase_kys_mei.DefaultCellStyle = DataGridViewCellStyle30
        Me.txtBase_kys_mei.HeaderText = "契約者名"
        Me.txtBase_kys_mei.MaxInputLength = 200
        Me.txtBase_kys_mei.MinimumWidth = 6
        Me.txtBase_kys_mei.Name = "txtBase_kys_mei"
        Me.txtBase_kys_mei.ReadOnly = True
        Me.txtBase_kys_mei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtBase_kys_mei.Width = 200
        '
        'txtBase_kys_kana
        '
        Me.txtBase_kys_kana.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle31.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle31.NullValue = Nothing
        Me.txtBase_kys_kana.DefaultCellStyle = DataGridViewCellStyle31
        Me.txtBase_kys_kana.HeaderText = "契約者名カナ"
        Me.txtBase_kys_kana.MaxInputLength = 200
        Me.txtBase_kys_kana.MinimumWidth = 6
        Me.txtBase_kys_kana.Name = "txtBase_kys_kana"
        Me.txtBase_kys_kana.ReadOnly = True
        Me.txtBase_kys_kana.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtBase_kys_kana.Width = 200
        '
        'txtBase_kubun
        '
        Me.txtBase_kubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle32.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.txtBase_kubun.DefaultCellStyle = DataGridViewCellStyle32
        Me.txtBase_kubun.HeaderText = "区分"
        Me.txtBase_kubun.MaxInputLength = 100
        Me.txtBase_kubun.MinimumWidth = 6
        Me.txtBase_kubun.Name = "txtBase_kubun"
        Me.txtBase_kubun.ReadOnly = True
        Me.txtBase_kubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtBase_kubun.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtBase_kubun.Width = 125
        '
        'chkBase_tenant_flg
        '
        Me.chkBase_tenant_flg.HeaderText = "入居"
        Me.chkBase_tenant_flg.Name = "chkBase_tenant_flg"
        Me.chkBase_tenant_flg.Width = 40
        '
        'txtBase_renraku
        '
        Me.txtBase_renraku.HeaderText = "連絡先"
        Me.txtBase_renraku.MaxInputLength = 200
        Me.txtBase_renraku.MinimumWidth = 8
        Me.txtBase_renraku.Name = "txtBase_renraku"
        Me.txtBase_renraku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtBase_renraku.Width = 125
        '
        'frmKeiyakuEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(1204, 646)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(2)
        Me.Name = "frmKeiyakuEnt"
        Me.Text = "契約登録"
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.tabMain.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        CType(Me.dgvKeiyakuRireki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKys, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabDetail.ResumeLayout(False)
        Me.tabDetail.PerformLayout()
        Me.grpRent_nyukin_kbn.ResumeLayout(False)
        Me.tabNyukin.ResumeLayout(False)
        Me.tabNyukin1.ResumeLayout(False)
        Me.tabMaitsuki.ResumeLayout(False)
        CType(Me.dgvTougetsu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvYokutsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabKeiyaku.ResumeLayout(False)
        CType(Me.dgvKeiyakusha, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvGyosha, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabJikai.ResumeLayout(False)
        CType(Me.dgvJikaiMaitsuki, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvJikai, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabShokai.ResumeLayout(False)
        CType(Me.dgvShokaiAzukari, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvShokaiGoukei, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabSokin.ResumeLayout(False)
        Me.tabSokin1.ResumeLayout(False)
        Me.tabKihon.ResumeLayout(False)
        Me.tabKihon.PerformLayout()
        Me.grpSanshutsu.ResumeLayout(False)
        Me.grpSanshutsu.PerformLayout()
        Me.grpKanri.ResumeLayout(False)
        Me.tabSokinsaki.ResumeLayout(False)
        Me.tabSokinsaki.PerformLayout()
        Me.tabRule.ResumeLayout(False)
        CType(Me.dgvKoshin_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKoshin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKeiyaku_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvKeiyaku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMaitsuki_koujo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvMaitsuki, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
