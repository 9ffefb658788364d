Partial Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart4()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle15 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle16 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle17 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle18 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        'btnTougetsu_Seikyu の続き（AutoSizeMode は InitializeComponentPart3 で設定）
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.NullValue = "🔍"
        Me.btnTougetsu_Seikyu.DefaultCellStyle = DataGridViewCellStyle1
        Me.btnTougetsu_Seikyu.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnTougetsu_Seikyu.HeaderText = ""
        Me.btnTougetsu_Seikyu.MinimumWidth = 6
        Me.btnTougetsu_Seikyu.Name = "btnTougetsu_Seikyu"
        Me.btnTougetsu_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnTougetsu_Seikyu.Text = "🔍"
        Me.btnTougetsu_Seikyu.UseColumnTextForButtonValue = True
        Me.btnTougetsu_Seikyu.Width = 30
        '
        'txtTougetsu_Seikyusaki
        '
        Me.txtTougetsu_Seikyusaki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtTougetsu_Seikyusaki.HeaderText = "請求先名"
        Me.txtTougetsu_Seikyusaki.MinimumWidth = 6
        Me.txtTougetsu_Seikyusaki.Name = "txtTougetsu_Seikyusaki"
        Me.txtTougetsu_Seikyusaki.ReadOnly = True
        Me.txtTougetsu_Seikyusaki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Seikyusaki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Seikyusaki.Width = 125
        '
        'txtTougetsu_Freerent_tekiyokbn
        '
        Me.txtTougetsu_Freerent_tekiyokbn.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtTougetsu_Freerent_tekiyokbn.HeaderText = "フリーレント適用区分"
        Me.txtTougetsu_Freerent_tekiyokbn.MinimumWidth = 6
        Me.txtTougetsu_Freerent_tekiyokbn.Name = "txtTougetsu_Freerent_tekiyokbn"
        Me.txtTougetsu_Freerent_tekiyokbn.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_tekiyokbn.Width = 100
        '
        'txtTougetsu_Freerent_from
        '
        Me.txtTougetsu_Freerent_from.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtTougetsu_Freerent_from.HeaderText = "フリーレント開始日"
        Me.txtTougetsu_Freerent_from.MinimumWidth = 6
        Me.txtTougetsu_Freerent_from.Name = "txtTougetsu_Freerent_from"
        Me.txtTougetsu_Freerent_from.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_from.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Freerent_from.Width = 110
        '
        'txtTougetsu_Freerent_to
        '
        Me.txtTougetsu_Freerent_to.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtTougetsu_Freerent_to.HeaderText = "フリーレント終了日"
        Me.txtTougetsu_Freerent_to.MinimumWidth = 6
        Me.txtTougetsu_Freerent_to.Name = "txtTougetsu_Freerent_to"
        Me.txtTougetsu_Freerent_to.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_to.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Freerent_to.Width = 110
        '
        'txtTougetsu_Freerent_seikyugaku
        '
        Me.txtTougetsu_Freerent_seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        DataGridViewCellStyle2.NullValue = Nothing
        Me.txtTougetsu_Freerent_seikyugaku.DefaultCellStyle = DataGridViewCellStyle2
        Me.txtTougetsu_Freerent_seikyugaku.HeaderText = "フリーレント請求額"
        Me.txtTougetsu_Freerent_seikyugaku.MaxInputLength = 9
        Me.txtTougetsu_Freerent_seikyugaku.MinimumWidth = 6
        Me.txtTougetsu_Freerent_seikyugaku.Name = "txtTougetsu_Freerent_seikyugaku"
        Me.txtTougetsu_Freerent_seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Freerent_seikyugaku.Width = 125
        '
        'txtTougetsu_Freerent_tekiyougaku
        '
        Me.txtTougetsu_Freerent_tekiyougaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.txtTougetsu_Freerent_tekiyougaku.DefaultCellStyle = DataGridViewCellStyle3
        Me.txtTougetsu_Freerent_tekiyougaku.HeaderText = "フリーレント適用額"
        Me.txtTougetsu_Freerent_tekiyougaku.MaxInputLength = 9
        Me.txtTougetsu_Freerent_tekiyougaku.MinimumWidth = 6
        Me.txtTougetsu_Freerent_tekiyougaku.Name = "txtTougetsu_Freerent_tekiyougaku"
        Me.txtTougetsu_Freerent_tekiyougaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_tekiyougaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Freerent_tekiyougaku.Width = 125
        '
        'txtTougetsu_Freerent_biko
        '
        Me.txtTougetsu_Freerent_biko.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtTougetsu_Freerent_biko.HeaderText = "フリーレント備考"
        Me.txtTougetsu_Freerent_biko.MaxInputLength = 100
        Me.txtTougetsu_Freerent_biko.MinimumWidth = 6
        Me.txtTougetsu_Freerent_biko.Name = "txtTougetsu_Freerent_biko"
        Me.txtTougetsu_Freerent_biko.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtTougetsu_Freerent_biko.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtTougetsu_Freerent_biko.Width = 200
        '
        'hidTougetsu_Seikyugaku
        '
        Me.hidTougetsu_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.hidTougetsu_Seikyugaku.HeaderText = "請求額_隠し項目"
        Me.hidTougetsu_Seikyugaku.MinimumWidth = 6
        Me.hidTougetsu_Seikyugaku.Name = "hidTougetsu_Seikyugaku"
        Me.hidTougetsu_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.hidTougetsu_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.hidTougetsu_Seikyugaku.Visible = False
        Me.hidTougetsu_Seikyugaku.Width = 125
        '
        'hidTougetsu_Zeigaku
        '
        Me.hidTougetsu_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.hidTougetsu_Zeigaku.HeaderText = "税額_隠し項目"
        Me.hidTougetsu_Zeigaku.MinimumWidth = 6
        Me.hidTougetsu_Zeigaku.Name = "hidTougetsu_Zeigaku"
        Me.hidTougetsu_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.hidTougetsu_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.hidTougetsu_Zeigaku.Visible = False
        Me.hidTougetsu_Zeigaku.Width = 125
        '
        'hidTougetsu_Freerent_seikyugaku
        '
        Me.hidTougetsu_Freerent_seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.hidTougetsu_Freerent_seikyugaku.HeaderText = "フリーレント請求額_隠し項目"
        Me.hidTougetsu_Freerent_seikyugaku.MinimumWidth = 6
        Me.hidTougetsu_Freerent_seikyugaku.Name = "hidTougetsu_Freerent_seikyugaku"
        Me.hidTougetsu_Freerent_seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.hidTougetsu_Freerent_seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.hidTougetsu_Freerent_seikyugaku.Visible = False
        Me.hidTougetsu_Freerent_seikyugaku.Width = 125
        '
        'hidTougetsu_Freerent_zeigaku
        '
        Me.hidTougetsu_Freerent_zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.hidTougetsu_Freerent_zeigaku.HeaderText = "フリーレント税額_隠し項目"
        Me.hidTougetsu_Freerent_zeigaku.MinimumWidth = 6
        Me.hidTougetsu_Freerent_zeigaku.Name = "hidTougetsu_Freerent_zeigaku"
        Me.hidTougetsu_Freerent_zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.hidTougetsu_Freerent_zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.hidTougetsu_Freerent_zeigaku.Visible = False
        Me.hidTougetsu_Freerent_zeigaku.Width = 125
        '
        'hidTougetsu_Freerent_Zei
        '
        Me.hidTougetsu_Freerent_Zei.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.hidTougetsu_Freerent_Zei.HeaderText = "フリーレント消費税_隠し項目"
        Me.hidTougetsu_Freerent_Zei.MinimumWidth = 6
        Me.hidTougetsu_Freerent_Zei.Name = "hidTougetsu_Freerent_Zei"
        Me.hidTougetsu_Freerent_Zei.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.hidTougetsu_Freerent_Zei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.hidTougetsu_Freerent_Zei.Visible = False
        Me.hidTougetsu_Freerent_Zei.Width = 125
        '
        'dgvYokutsuki
        '
        Me.dgvYokutsuki.AllowUserToResizeColumns = False
        Me.dgvYokutsuki.AllowUserToResizeRows = False
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvYokutsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvYokutsuki.ColumnHeadersHeight = 29
        Me.dgvYokutsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvYokutsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbYokutsuki_Nyukin, Me.txtYokutsuki_Seikyugaku, Me.cmbYokutsuki_Zeikubun, Me.cmbYokutsuki_Zeiritsu, Me.txtYokutsuki_Zeigaku, Me.cmbYokutsuki_Nyukinkubun, Me.cmbYokutsuki_Seikyutsuki, Me.txtYokutsuki_Seikyu, Me.btnYokutsuki_Seikyu, Me.txtYokutsuki_Seikyusaki})
        Me.dgvYokutsuki.EnableHeadersVisualStyles = False
        Me.dgvYokutsuki.Location = New System.Drawing.Point(19, 28)
        Me.dgvYokutsuki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvYokutsuki.Name = "dgvYokutsuki"
        Me.dgvYokutsuki.RowHeadersWidth = 30
        Me.dgvYokutsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvYokutsuki.RowTemplate.Height = 29
        Me.dgvYokutsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvYokutsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvYokutsuki.Size = New System.Drawing.Size(1100, 173)
        Me.dgvYokutsuki.TabIndex = 14
        Me.dgvYokutsuki.TabStop = False
        '
        'cmbYokutsuki_Nyukin
        '
        Me.cmbYokutsuki_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbYokutsuki_Nyukin.DropDownWidth = 170
        Me.cmbYokutsuki_Nyukin.HeaderText = "入金項目"
        Me.cmbYokutsuki_Nyukin.MinimumWidth = 6
        Me.cmbYokutsuki_Nyukin.Name = "cmbYokutsuki_Nyukin"
        Me.cmbYokutsuki_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbYokutsuki_Nyukin.Width = 125
        '
        'txtYokutsuki_Seikyugaku
        '
        Me.txtYokutsuki_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        DataGridViewCellStyle5.NullValue = Nothing
        Me.txtYokutsuki_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle5
        Me.txtYokutsuki_Seikyugaku.HeaderText = "請求額"
        Me.txtYokutsuki_Seikyugaku.MaxInputLength = 9
        Me.txtYokutsuki_Seikyugaku.MinimumWidth = 6
        Me.txtYokutsuki_Seikyugaku.Name = "txtYokutsuki_Seikyugaku"
        Me.txtYokutsuki_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtYokutsuki_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtYokutsuki_Seikyugaku.Width = 125
        '
        'cmbYokutsuki_Zeikubun
        '
        Me.cmbYokutsuki_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbYokutsuki_Zeikubun.HeaderText = "税区分"
        Me.cmbYokutsuki_Zeikubun.MinimumWidth = 6
        Me.cmbYokutsuki_Zeikubun.Name = "cmbYokutsuki_Zeikubun"
        Me.cmbYokutsuki_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbYokutsuki_Zeikubun.Width = 80
        '
        'cmbYokutsuki_Zeiritsu
        '
        Me.cmbYokutsuki_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbYokutsuki_Zeiritsu.HeaderText = "税率"
        Me.cmbYokutsuki_Zeiritsu.MinimumWidth = 6
        Me.cmbYokutsuki_Zeiritsu.Name = "cmbYokutsuki_Zeiritsu"
        Me.cmbYokutsuki_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbYokutsuki_Zeiritsu.Width = 80
        '
        'txtYokutsuki_Zeigaku
        '
        Me.txtYokutsuki_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        DataGridViewCellStyle6.NullValue = Nothing
        Me.txtYokutsuki_Zeigaku.DefaultCellStyle = DataGridViewCellStyle6
        Me.txtYokutsuki_Zeigaku.HeaderText = "税額"
        Me.txtYokutsuki_Zeigaku.MaxInputLength = 9
        Me.txtYokutsuki_Zeigaku.MinimumWidth = 6
        Me.txtYokutsuki_Zeigaku.Name = "txtYokutsuki_Zeigaku"
        Me.txtYokutsuki_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtYokutsuki_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtYokutsuki_Zeigaku.Width = 125
        '
        'cmbYokutsuki_Nyukinkubun
        '
        Me.cmbYokutsuki_Nyukinkubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbYokutsuki_Nyukinkubun.HeaderText = "入金区分"
        Me.cmbYokutsuki_Nyukinkubun.MinimumWidth = 6
        Me.cmbYokutsuki_Nyukinkubun.Name = "cmbYokutsuki_Nyukinkubun"
        Me.cmbYokutsuki_Nyukinkubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbYokutsuki_Nyukinkubun.Width = 80
        '
        'cmbYokutsuki_Seikyutsuki
        '
        Me.cmbYokutsuki_Seikyutsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbYokutsuki_Seikyutsuki.HeaderText = "請求月"
        Me.cmbYokutsuki_Seikyutsuki.MinimumWidth = 6
        Me.cmbYokutsuki_Seikyutsuki.Name = "cmbYokutsuki_Seikyutsuki"
        Me.cmbYokutsuki_Seikyutsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbYokutsuki_Seikyutsuki.Width = 80
        '
        'txtYokutsuki_Seikyu
        '
        Me.txtYokutsuki_Seikyu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtYokutsuki_Seikyu.HeaderText = "請求先"
        Me.txtYokutsuki_Seikyu.MaxInputLength = 9
        Me.txtYokutsuki_Seikyu.MinimumWidth = 6
        Me.txtYokutsuki_Seikyu.Name = "txtYokutsuki_Seikyu"
        Me.txtYokutsuki_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtYokutsuki_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtYokutsuki_Seikyu.Width = 125
        '
        'btnYokutsuki_Seikyu
        '
        Me.btnYokutsuki_Seikyu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle7.NullValue = "🔍"
        Me.btnYokutsuki_Seikyu.DefaultCellStyle = DataGridViewCellStyle7
        Me.btnYokutsuki_Seikyu.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnYokutsuki_Seikyu.HeaderText = ""
        Me.btnYokutsuki_Seikyu.MinimumWidth = 6
        Me.btnYokutsuki_Seikyu.Name = "btnYokutsuki_Seikyu"
        Me.btnYokutsuki_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnYokutsuki_Seikyu.Text = "🔍"
        Me.btnYokutsuki_Seikyu.UseColumnTextForButtonValue = True
        Me.btnYokutsuki_Seikyu.Width = 30
        '
        'txtYokutsuki_Seikyusaki
        '
        Me.txtYokutsuki_Seikyusaki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtYokutsuki_Seikyusaki.HeaderText = "請求先名"
        Me.txtYokutsuki_Seikyusaki.MinimumWidth = 6
        Me.txtYokutsuki_Seikyusaki.Name = "txtYokutsuki_Seikyusaki"
        Me.txtYokutsuki_Seikyusaki.ReadOnly = True
        Me.txtYokutsuki_Seikyusaki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtYokutsuki_Seikyusaki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtYokutsuki_Seikyusaki.Width = 125
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.SeaGreen
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(2, 2)
        Me.Label15.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(1150, 22)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "翌月分"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabKeiyaku
        '
        Me.tabKeiyaku.Controls.Add(Me.dgvKeiyakusha)
        Me.tabKeiyaku.Controls.Add(Me.lblKeiyaku_Gyosha_Goukei)
        Me.tabKeiyaku.Controls.Add(Me.Label9)
        Me.tabKeiyaku.Controls.Add(Me.Label7)
        Me.tabKeiyaku.Controls.Add(Me.dgvGyosha)
        Me.tabKeiyaku.Controls.Add(Me.lblKeiyaku_Keiyakusha_Goukei)
        Me.tabKeiyaku.Controls.Add(Me.Label5)
        Me.tabKeiyaku.Controls.Add(Me.Label4)
        Me.tabKeiyaku.Location = New System.Drawing.Point(4, 27)
        Me.tabKeiyaku.Margin = New System.Windows.Forms.Padding(2)
        Me.tabKeiyaku.Name = "tabKeiyaku"
        Me.tabKeiyaku.Padding = New System.Windows.Forms.Padding(2)
        Me.tabKeiyaku.Size = New System.Drawing.Size(1139, 455)
        Me.tabKeiyaku.TabIndex = 1
        Me.tabKeiyaku.Text = "契約時"
        Me.tabKeiyaku.UseVisualStyleBackColor = True
        '
        'dgvKeiyakusha
        '
        Me.dgvKeiyakusha.AllowUserToResizeColumns = False
        Me.dgvKeiyakusha.AllowUserToResizeRows = False
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle8.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle8.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKeiyakusha.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
        Me.dgvKeiyakusha.ColumnHeadersHeight = 29
        Me.dgvKeiyakusha.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvKeiyakusha.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbKeiyakusha_Nyukin, Me.txtKeiyakusha_Seikyugaku, Me.cmbKeiyakusha_Zeikubun, Me.cmbKeiyakusha_Zeiritsu, Me.txtKeiyakusha_Zeigaku, Me.cmbKeiyakusha_Nyukinkubun, Me.cmbKeiyakusha_Seikyutsuki, Me.txtKeiyakusha_Tsuki, Me.txtKeiyakusha_Seikyu, Me.btnKeiyakusha_Seikyu, Me.txtKeiyakusha_Seikyusakimei, Me.chkKeiyakusha_Azukari, Me.cmbKeiyakusha_Azukari, Me.txtKeiyakusha_Biko})
        Me.dgvKeiyakusha.EnableHeadersVisualStyles = False
        Me.dgvKeiyakusha.Location = New System.Drawing.Point(19, 28)
        Me.dgvKeiyakusha.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKeiyakusha.Name = "dgvKeiyakusha"
        Me.dgvKeiyakusha.RowHeadersWidth = 30
        Me.dgvKeiyakusha.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvKeiyakusha.RowTemplate.Height = 29
        Me.dgvKeiyakusha.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKeiyakusha.Size = New System.Drawing.Size(1100, 173)
        Me.dgvKeiyakusha.TabIndex = 13
        Me.dgvKeiyakusha.TabStop = False
        '
        'cmbKeiyakusha_Nyukin
        '
        Me.cmbKeiyakusha_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Nyukin.DropDownWidth = 170
        Me.cmbKeiyakusha_Nyukin.HeaderText = "入金項目"
        Me.cmbKeiyakusha_Nyukin.MinimumWidth = 6
        Me.cmbKeiyakusha_Nyukin.Name = "cmbKeiyakusha_Nyukin"
        Me.cmbKeiyakusha_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Nyukin.Width = 125
        '
        'txtKeiyakusha_Seikyugaku
        '
        Me.txtKeiyakusha_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.txtKeiyakusha_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle9
        Me.txtKeiyakusha_Seikyugaku.HeaderText = "請求額"
        Me.txtKeiyakusha_Seikyugaku.MaxInputLength = 9
        Me.txtKeiyakusha_Seikyugaku.MinimumWidth = 6
        Me.txtKeiyakusha_Seikyugaku.Name = "txtKeiyakusha_Seikyugaku"
        Me.txtKeiyakusha_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Seikyugaku.Width = 125
        '
        'cmbKeiyakusha_Zeikubun
        '
        Me.cmbKeiyakusha_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Zeikubun.HeaderText = "税区分"
        Me.cmbKeiyakusha_Zeikubun.MinimumWidth = 6
        Me.cmbKeiyakusha_Zeikubun.Name = "cmbKeiyakusha_Zeikubun"
        Me.cmbKeiyakusha_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Zeikubun.Width = 80
        '
        'cmbKeiyakusha_Zeiritsu
        '
        Me.cmbKeiyakusha_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Zeiritsu.HeaderText = "税率"
        Me.cmbKeiyakusha_Zeiritsu.MinimumWidth = 6
        Me.cmbKeiyakusha_Zeiritsu.Name = "cmbKeiyakusha_Zeiritsu"
        Me.cmbKeiyakusha_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Zeiritsu.Width = 80
        '
        'txtKeiyakusha_Zeigaku
        '
        Me.txtKeiyakusha_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        DataGridViewCellStyle10.NullValue = Nothing
        Me.txtKeiyakusha_Zeigaku.DefaultCellStyle = DataGridViewCellStyle10
        Me.txtKeiyakusha_Zeigaku.HeaderText = "税額"
        Me.txtKeiyakusha_Zeigaku.MaxInputLength = 9
        Me.txtKeiyakusha_Zeigaku.MinimumWidth = 6
        Me.txtKeiyakusha_Zeigaku.Name = "txtKeiyakusha_Zeigaku"
        Me.txtKeiyakusha_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Zeigaku.Width = 125
        '
        'cmbKeiyakusha_Nyukinkubun
        '
        Me.cmbKeiyakusha_Nyukinkubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Nyukinkubun.HeaderText = "入金区分"
        Me.cmbKeiyakusha_Nyukinkubun.MinimumWidth = 6
        Me.cmbKeiyakusha_Nyukinkubun.Name = "cmbKeiyakusha_Nyukinkubun"
        Me.cmbKeiyakusha_Nyukinkubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Nyukinkubun.Width = 80
        '
        'cmbKeiyakusha_Seikyutsuki
        '
        Me.cmbKeiyakusha_Seikyutsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Seikyutsuki.HeaderText = "請求月"
        Me.cmbKeiyakusha_Seikyutsuki.MinimumWidth = 6
        Me.cmbKeiyakusha_Seikyutsuki.Name = "cmbKeiyakusha_Seikyutsuki"
        Me.cmbKeiyakusha_Seikyutsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Seikyutsuki.Width = 80
        '
        'txtKeiyakusha_Tsuki
        '
        Me.txtKeiyakusha_Tsuki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        Me.txtKeiyakusha_Tsuki.DefaultCellStyle = DataGridViewCellStyle11
        Me.txtKeiyakusha_Tsuki.HeaderText = "月数"
        Me.txtKeiyakusha_Tsuki.MaxInputLength = 3
        Me.txtKeiyakusha_Tsuki.MinimumWidth = 6
        Me.txtKeiyakusha_Tsuki.Name = "txtKeiyakusha_Tsuki"
        Me.txtKeiyakusha_Tsuki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Tsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Tsuki.Width = 60
        '
        'txtKeiyakusha_Seikyu
        '
        Me.txtKeiyakusha_Seikyu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtKeiyakusha_Seikyu.HeaderText = "請求先"
        Me.txtKeiyakusha_Seikyu.MaxInputLength = 9
        Me.txtKeiyakusha_Seikyu.MinimumWidth = 6
        Me.txtKeiyakusha_Seikyu.Name = "txtKeiyakusha_Seikyu"
        Me.txtKeiyakusha_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Seikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Seikyu.Width = 125
        '
        'btnKeiyakusha_Seikyu
        '
        Me.btnKeiyakusha_Seikyu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.NullValue = "🔍"
        Me.btnKeiyakusha_Seikyu.DefaultCellStyle = DataGridViewCellStyle12
        Me.btnKeiyakusha_Seikyu.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnKeiyakusha_Seikyu.HeaderText = ""
        Me.btnKeiyakusha_Seikyu.MinimumWidth = 6
        Me.btnKeiyakusha_Seikyu.Name = "btnKeiyakusha_Seikyu"
        Me.btnKeiyakusha_Seikyu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnKeiyakusha_Seikyu.Text = "🔍"
        Me.btnKeiyakusha_Seikyu.UseColumnTextForButtonValue = True
        Me.btnKeiyakusha_Seikyu.Width = 30
        '
        'txtKeiyakusha_Seikyusakimei
        '
        Me.txtKeiyakusha_Seikyusakimei.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtKeiyakusha_Seikyusakimei.HeaderText = "請求先名"
        Me.txtKeiyakusha_Seikyusakimei.MinimumWidth = 6
        Me.txtKeiyakusha_Seikyusakimei.Name = "txtKeiyakusha_Seikyusakimei"
        Me.txtKeiyakusha_Seikyusakimei.ReadOnly = True
        Me.txtKeiyakusha_Seikyusakimei.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Seikyusakimei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Seikyusakimei.Width = 125
        '
        'chkKeiyakusha_Azukari
        '
        Me.chkKeiyakusha_Azukari.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.chkKeiyakusha_Azukari.HeaderText = "預り対象"
        Me.chkKeiyakusha_Azukari.MinimumWidth = 6
        Me.chkKeiyakusha_Azukari.Name = "chkKeiyakusha_Azukari"
        Me.chkKeiyakusha_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.chkKeiyakusha_Azukari.Width = 70
        '
        'cmbKeiyakusha_Azukari
        '
        Me.cmbKeiyakusha_Azukari.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbKeiyakusha_Azukari.HeaderText = "預り区分"
        Me.cmbKeiyakusha_Azukari.MinimumWidth = 6
        Me.cmbKeiyakusha_Azukari.Name = "cmbKeiyakusha_Azukari"
        Me.cmbKeiyakusha_Azukari.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbKeiyakusha_Azukari.Width = 80
        '
        'txtKeiyakusha_Biko
        '
        Me.txtKeiyakusha_Biko.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtKeiyakusha_Biko.HeaderText = "備考"
        Me.txtKeiyakusha_Biko.MaxInputLength = 100
        Me.txtKeiyakusha_Biko.MinimumWidth = 6
        Me.txtKeiyakusha_Biko.Name = "txtKeiyakusha_Biko"
        Me.txtKeiyakusha_Biko.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtKeiyakusha_Biko.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtKeiyakusha_Biko.Width = 300
        '
        'lblKeiyaku_Gyosha_Goukei
        '
        Me.lblKeiyaku_Gyosha_Goukei.BackColor = System.Drawing.Color.White
        Me.lblKeiyaku_Gyosha_Goukei.Location = New System.Drawing.Point(490, 425)
        Me.lblKeiyaku_Gyosha_Goukei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKeiyaku_Gyosha_Goukei.Name = "lblKeiyaku_Gyosha_Goukei"
        Me.lblKeiyaku_Gyosha_Goukei.Size = New System.Drawing.Size(94, 25)
        Me.lblKeiyaku_Gyosha_Goukei.TabIndex = 18
        Me.lblKeiyaku_Gyosha_Goukei.Text = "123,456,789"
        Me.lblKeiyaku_Gyosha_Goukei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.White
        Me.Label9.Location = New System.Drawing.Point(401, 425)
        Me.Label9.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(56, 25)
        Me.Label9.TabIndex = 17
        Me.Label9.Text = "合計金額"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.SeaGreen
        Me.Label7.ForeColor = System.Drawing.Color.White
        Me.Label7.Location = New System.Drawing.Point(2, 227)
        Me.Label7.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(1150, 22)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "業者支払"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvGyosha
        '
        Me.dgvGyosha.AllowUserToResizeColumns = False
        Me.dgvGyosha.AllowUserToResizeRows = False
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvGyosha.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle13
        Me.dgvGyosha.ColumnHeadersHeight = 29
        Me.dgvGyosha.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvGyosha.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbGyosha_Nyukin, Me.txtGyosha_Kingaku, Me.cmbGyosha_Zeikubun, Me.cmbGyosha_Zeiritsu, Me.txtGyosha_Zeigaku, Me.cmbGyosha_Nyukinkubun, Me.txtGyosha_Jikkou, Me.txtGyosha_Shiharai, Me.btnGyosha_Shiharai, Me.txtGyosha_Shiharaisaki})
        Me.dgvGyosha.EnableHeadersVisualStyles = False
        Me.dgvGyosha.Location = New System.Drawing.Point(19, 253)
        Me.dgvGyosha.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvGyosha.Name = "dgvGyosha"
        Me.dgvGyosha.RowHeadersWidth = 30
        Me.dgvGyosha.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvGyosha.RowTemplate.Height = 29
        Me.dgvGyosha.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvGyosha.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvGyosha.Size = New System.Drawing.Size(1100, 164)
        Me.dgvGyosha.TabIndex = 14
        Me.dgvGyosha.TabStop = False
        '
        'cmbGyosha_Nyukin
        '
        Me.cmbGyosha_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbGyosha_Nyukin.DropDownWidth = 170
        Me.cmbGyosha_Nyukin.HeaderText = "入金項目"
        Me.cmbGyosha_Nyukin.MinimumWidth = 6
        Me.cmbGyosha_Nyukin.Name = "cmbGyosha_Nyukin"
        Me.cmbGyosha_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbGyosha_Nyukin.Width = 125
        '
        'txtGyosha_Kingaku
        '
        Me.txtGyosha_Kingaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle14.Format = "#,0"
        DataGridViewCellStyle14.NullValue = Nothing
        Me.txtGyosha_Kingaku.DefaultCellStyle = DataGridViewCellStyle14
        Me.txtGyosha_Kingaku.HeaderText = "金額"
        Me.txtGyosha_Kingaku.MaxInputLength = 9
        Me.txtGyosha_Kingaku.MinimumWidth = 6
        Me.txtGyosha_Kingaku.Name = "txtGyosha_Kingaku"
        Me.txtGyosha_Kingaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtGyosha_Kingaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtGyosha_Kingaku.Width = 125
        '
        'cmbGyosha_Zeikubun
        '
        Me.cmbGyosha_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbGyosha_Zeikubun.HeaderText = "税区分"
        Me.cmbGyosha_Zeikubun.MinimumWidth = 6
        Me.cmbGyosha_Zeikubun.Name = "cmbGyosha_Zeikubun"
        Me.cmbGyosha_Zeikubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbGyosha_Zeikubun.Width = 80
        '
        'cmbGyosha_Zeiritsu
        '
        Me.cmbGyosha_Zeiritsu.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbGyosha_Zeiritsu.HeaderText = "税率"
        Me.cmbGyosha_Zeiritsu.MinimumWidth = 6
        Me.cmbGyosha_Zeiritsu.Name = "cmbGyosha_Zeiritsu"
        Me.cmbGyosha_Zeiritsu.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbGyosha_Zeiritsu.Width = 80
        '
        'txtGyosha_Zeigaku
        '
        Me.txtGyosha_Zeigaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle15.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle15.Format = "#,0"
        DataGridViewCellStyle15.NullValue = Nothing
        Me.txtGyosha_Zeigaku.DefaultCellStyle = DataGridViewCellStyle15
        Me.txtGyosha_Zeigaku.HeaderText = "税額"
        Me.txtGyosha_Zeigaku.MaxInputLength = 9
        Me.txtGyosha_Zeigaku.MinimumWidth = 6
        Me.txtGyosha_Zeigaku.Name = "txtGyosha_Zeigaku"
        Me.txtGyosha_Zeigaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtGyosha_Zeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtGyosha_Zeigaku.Width = 125
        '
        'cmbGyosha_Nyukinkubun
        '
        Me.cmbGyosha_Nyukinkubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbGyosha_Nyukinkubun.HeaderText = "入金区分"
        Me.cmbGyosha_Nyukinkubun.MinimumWidth = 6
        Me.cmbGyosha_Nyukinkubun.Name = "cmbGyosha_Nyukinkubun"
        Me.cmbGyosha_Nyukinkubun.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbGyosha_Nyukinkubun.Width = 80
        '
        'txtGyosha_Jikkou
        '
        Me.txtGyosha_Jikkou.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtGyosha_Jikkou.HeaderText = "実行日"
        Me.txtGyosha_Jikkou.MinimumWidth = 6
        Me.txtGyosha_Jikkou.Name = "txtGyosha_Jikkou"
        Me.txtGyosha_Jikkou.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtGyosha_Jikkou.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtGyosha_Jikkou.Width = 110
        '
        'txtGyosha_Shiharai
        '
        Me.txtGyosha_Shiharai.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtGyosha_Shiharai.HeaderText = "支払先"
        Me.txtGyosha_Shiharai.MaxInputLength = 9
        Me.txtGyosha_Shiharai.MinimumWidth = 6
        Me.txtGyosha_Shiharai.Name = "txtGyosha_Shiharai"
        Me.txtGyosha_Shiharai.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtGyosha_Shiharai.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtGyosha_Shiharai.Width = 125
        '
        'btnGyosha_Shiharai
        '
        Me.btnGyosha_Shiharai.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle16.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle16.NullValue = "🔍"
        Me.btnGyosha_Shiharai.DefaultCellStyle = DataGridViewCellStyle16
        Me.btnGyosha_Shiharai.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.btnGyosha_Shiharai.HeaderText = ""
        Me.btnGyosha_Shiharai.MinimumWidth = 6
        Me.btnGyosha_Shiharai.Name = "btnGyosha_Shiharai"
        Me.btnGyosha_Shiharai.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.btnGyosha_Shiharai.Text = "🔍"
        Me.btnGyosha_Shiharai.UseColumnTextForButtonValue = True
        Me.btnGyosha_Shiharai.Width = 30
        '
        'txtGyosha_Shiharaisaki
        '
        Me.txtGyosha_Shiharaisaki.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.txtGyosha_Shiharaisaki.HeaderText = "支払先名"
        Me.txtGyosha_Shiharaisaki.MinimumWidth = 6
        Me.txtGyosha_Shiharaisaki.Name = "txtGyosha_Shiharaisaki"
        Me.txtGyosha_Shiharaisaki.ReadOnly = True
        Me.txtGyosha_Shiharaisaki.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtGyosha_Shiharaisaki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtGyosha_Shiharaisaki.Width = 125
        '
        'lblKeiyaku_Keiyakusha_Goukei
        '
        Me.lblKeiyaku_Keiyakusha_Goukei.BackColor = System.Drawing.Color.White
        Me.lblKeiyaku_Keiyakusha_Goukei.Location = New System.Drawing.Point(490, 205)
        Me.lblKeiyaku_Keiyakusha_Goukei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKeiyaku_Keiyakusha_Goukei.Name = "lblKeiyaku_Keiyakusha_Goukei"
        Me.lblKeiyaku_Keiyakusha_Goukei.Size = New System.Drawing.Size(94, 18)
        Me.lblKeiyaku_Keiyakusha_Goukei.TabIndex = 16
        Me.lblKeiyaku_Keiyakusha_Goukei.Text = "123,456,789"
        Me.lblKeiyaku_Keiyakusha_Goukei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.White
        Me.Label5.Location = New System.Drawing.Point(401, 205)
        Me.Label5.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 18)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "合計金額"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.SeaGreen
        Me.Label4.ForeColor = System.Drawing.Color.White
        Me.Label4.Location = New System.Drawing.Point(2, 2)
        Me.Label4.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(1150, 22)
        Me.Label4.TabIndex = 10
        Me.Label4.Text = "契約者請求"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'tabJikai
        '
        Me.tabJikai.Controls.Add(Me.lblJikaiMaitsuki_Goukei)
        Me.tabJikai.Controls.Add(Me.Label22)
        Me.tabJikai.Controls.Add(Me.Label6)
        Me.tabJikai.Controls.Add(Me.dgvJikaiMaitsuki)
        Me.tabJikai.Controls.Add(Me.dgvJikai)
        Me.tabJikai.Controls.Add(Me.lblJikai_Goukei)
        Me.tabJikai.Controls.Add(Me.Label23)
        Me.tabJikai.Controls.Add(Me.Label24)
        Me.tabJikai.Location = New System.Drawing.Point(4, 27)
        Me.tabJikai.Margin = New System.Windows.Forms.Padding(2)
        Me.tabJikai.Name = "tabJikai"
        Me.tabJikai.Padding = New System.Windows.Forms.Padding(2)
        Me.tabJikai.Size = New System.Drawing.Size(1139, 455)
        Me.tabJikai.TabIndex = 2
        Me.tabJikai.Text = "次回更新時"
        Me.tabJikai.UseVisualStyleBackColor = True
        '
        'lblJikaiMaitsuki_Goukei
        '
        Me.lblJikaiMaitsuki_Goukei.BackColor = System.Drawing.Color.White
        Me.lblJikaiMaitsuki_Goukei.Location = New System.Drawing.Point(490, 425)
        Me.lblJikaiMaitsuki_Goukei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblJikaiMaitsuki_Goukei.Name = "lblJikaiMaitsuki_Goukei"
        Me.lblJikaiMaitsuki_Goukei.Size = New System.Drawing.Size(94, 25)
        Me.lblJikaiMaitsuki_Goukei.TabIndex = 18
        Me.lblJikaiMaitsuki_Goukei.Text = "123,456,789"
        Me.lblJikaiMaitsuki_Goukei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.White
        Me.Label22.Location = New System.Drawing.Point(401, 425)
        Me.Label22.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(56, 25)
        Me.Label22.TabIndex = 17
        Me.Label22.Text = "合計金額"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.SeaGreen
        Me.Label6.ForeColor = System.Drawing.Color.White
        Me.Label6.Location = New System.Drawing.Point(2, 227)
        Me.Label6.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(1150, 22)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "次回更新後の毎月分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvJikaiMaitsuki
        '
        Me.dgvJikaiMaitsuki.AllowUserToResizeRows = False
        DataGridViewCellStyle17.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle17.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle17.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle17.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle17.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle17.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle17.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvJikaiMaitsuki.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle17
        Me.dgvJikaiMaitsuki.ColumnHeadersHeight = 29
        Me.dgvJikaiMaitsuki.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvJikaiMaitsuki.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.cmbJikaiMaitsuki_Nyukin, Me.txtJikaiMaitsuki_Seikyugaku, Me.cmbJikaiMaitsuki_Zeikubun, Me.cmbJikaiMaitsuki_Zeiritsu, Me.txtJikaiMaitsuki_Zeigaku, Me.cmbJikaiMaitsuki_Nyukinkubun, Me.cmbJikaiMaitsuki_Seikyutsuki, Me.txtJikaiMaitsuki_Seikyu, Me.btnJikaiMaitsuki_Seikyu, Me.txtJikaiMaitsuki_Seikyusaki})
        Me.dgvJikaiMaitsuki.EnableHeadersVisualStyles = False
        Me.dgvJikaiMaitsuki.Location = New System.Drawing.Point(19, 253)
        Me.dgvJikaiMaitsuki.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvJikaiMaitsuki.Name = "dgvJikaiMaitsuki"
        Me.dgvJikaiMaitsuki.RowHeadersWidth = 30
        Me.dgvJikaiMaitsuki.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvJikaiMaitsuki.RowTemplate.Height = 29
        Me.dgvJikaiMaitsuki.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvJikaiMaitsuki.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvJikaiMaitsuki.Size = New System.Drawing.Size(1100, 164)
        Me.dgvJikaiMaitsuki.TabIndex = 14
        Me.dgvJikaiMaitsuki.TabStop = False
        '
        'cmbJikaiMaitsuki_Nyukin
        '
        Me.cmbJikaiMaitsuki_Nyukin.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbJikaiMaitsuki_Nyukin.HeaderText = "入金項目"
        Me.cmbJikaiMaitsuki_Nyukin.MinimumWidth = 6
        Me.cmbJikaiMaitsuki_Nyukin.Name = "cmbJikaiMaitsuki_Nyukin"
        Me.cmbJikaiMaitsuki_Nyukin.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.cmbJikaiMaitsuki_Nyukin.Width = 125
        '
        'txtJikaiMaitsuki_Seikyugaku
        '
        Me.txtJikaiMaitsuki_Seikyugaku.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        DataGridViewCellStyle18.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle18.Format = "#,0"
        DataGridViewCellStyle18.NullValue = Nothing
        Me.txtJikaiMaitsuki_Seikyugaku.DefaultCellStyle = DataGridViewCellStyle18
        Me.txtJikaiMaitsuki_Seikyugaku.HeaderText = "請求額"
        Me.txtJikaiMaitsuki_Seikyugaku.MaxInputLength = 9
        Me.txtJikaiMaitsuki_Seikyugaku.MinimumWidth = 6
        Me.txtJikaiMaitsuki_Seikyugaku.Name = "txtJikaiMaitsuki_Seikyugaku"
        Me.txtJikaiMaitsuki_Seikyugaku.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.txtJikaiMaitsuki_Seikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.txtJikaiMaitsuki_Seikyugaku.Width = 125
        '
        'cmbJikaiMaitsuki_Zeikubun
        '
        Me.cmbJikaiMaitsuki_Zeikubun.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.None
        Me.cmbJikaiMaitsuki_Zeikubun.HeaderText = "税区分"
        Me.cmbJikaiMaitsuki_Zeikubun.MinimumWidth = 6
        Me.cmbJikaiMaitsuki_Zeikubun.Name = "cmbJikaiMaitsuki_Zeikubun"
        'cmbJikaiMaitsuki_Zeikubun の続き（Resizable, Width）は InitializeComponentPart5 で設定
    End Sub

End Class
