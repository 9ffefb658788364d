Partial Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnIns = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblBukkenmei = New System.Windows.Forms.Label()
        Me.lblKeiyakusha = New System.Windows.Forms.Label()
        Me.lblSeikyuhi = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSeikyugoukei = New System.Windows.Forms.Label()
        Me.lblSeikyusaki = New System.Windows.Forms.Label()
        Me.lblHeyabangou = New System.Windows.Forms.Label()
        Me.dgvSeikyu = New System.Windows.Forms.DataGridView()
        Me.txtNyukin = New REMS.NullableDateTimePicker2()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.cmbNyukin_KBN = New System.Windows.Forms.ComboBox()
        Me.btnIkkatsu = New System.Windows.Forms.Button()
        Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
        Me.txtSeikyu_id = New System.Windows.Forms.TextBox()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblSeikyutsuki = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblKeiyakubi = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.lblKeiyakukikanFrom = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblKeiyakukikanTo = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblKaiyakubi = New System.Windows.Forms.Label()
        Me.btnSeikyuSokin = New System.Windows.Forms.Button()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.colSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuSeq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyukoumoku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeikubun = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZeigaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinSeq = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinbi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMishugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukinkbn = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyu_hid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuSeq_hid = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(857, 408)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 5
        Me.btnDel.Text = "入金削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(745, 408)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 4
        Me.btnUpd.Text = "入金更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'btnIns
        '
        Me.btnIns.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnIns.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnIns.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnIns.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIns.Location = New System.Drawing.Point(634, 408)
        Me.btnIns.Name = "btnIns"
        Me.btnIns.Size = New System.Drawing.Size(105, 35)
        Me.btnIns.TabIndex = 3
        Me.btnIns.Text = "入金登録"
        Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIns.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(857, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 7
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 27)
        Me.Label1.TabIndex = 19
        Me.Label1.Text = "物件名"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukkenmei
        '
        Me.lblBukkenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukkenmei.Location = New System.Drawing.Point(105, 53)
        Me.lblBukkenmei.Name = "lblBukkenmei"
        Me.lblBukkenmei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukkenmei.Size = New System.Drawing.Size(360, 27)
        Me.lblBukkenmei.TabIndex = 20
        Me.lblBukkenmei.Text = "物件名"
        Me.lblBukkenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeiyakusha
        '
        Me.lblKeiyakusha.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiyakusha.Location = New System.Drawing.Point(105, 86)
        Me.lblKeiyakusha.Name = "lblKeiyakusha"
        Me.lblKeiyakusha.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKeiyakusha.Size = New System.Drawing.Size(360, 27)
        Me.lblKeiyakusha.TabIndex = 21
        Me.lblKeiyakusha.Text = "契約者"
        Me.lblKeiyakusha.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyuhi
        '
        Me.lblSeikyuhi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyuhi.Location = New System.Drawing.Point(463, 152)
        Me.lblSeikyuhi.Name = "lblSeikyuhi"
        Me.lblSeikyuhi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyuhi.Size = New System.Drawing.Size(110, 27)
        Me.lblSeikyuhi.TabIndex = 22
        Me.lblSeikyuhi.Text = "請求締日"
        Me.lblSeikyuhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 86)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 27)
        Me.Label5.TabIndex = 23
        Me.Label5.Text = "契約者"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(383, 152)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 27)
        Me.Label6.TabIndex = 24
        Me.Label6.Text = "請求締日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(480, 53)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 25
        Me.Label7.Text = "部屋番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(480, 86)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 26
        Me.Label8.Text = "請求先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(772, 152)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(74, 27)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "請求合計額"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyugoukei
        '
        Me.lblSeikyugoukei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyugoukei.Location = New System.Drawing.Point(852, 152)
        Me.lblSeikyugoukei.Name = "lblSeikyugoukei"
        Me.lblSeikyugoukei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyugoukei.Size = New System.Drawing.Size(110, 27)
        Me.lblSeikyugoukei.TabIndex = 28
        Me.lblSeikyugoukei.Text = "請求合計額"
        Me.lblSeikyugoukei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeikyusaki
        '
        Me.lblSeikyusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki.Location = New System.Drawing.Point(570, 86)
        Me.lblSeikyusaki.Name = "lblSeikyusaki"
        Me.lblSeikyusaki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki.Size = New System.Drawing.Size(360, 27)
        Me.lblSeikyusaki.TabIndex = 29
        Me.lblSeikyusaki.Text = "請求先"
        Me.lblSeikyusaki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHeyabangou
        '
        Me.lblHeyabangou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHeyabangou.Location = New System.Drawing.Point(570, 53)
        Me.lblHeyabangou.Name = "lblHeyabangou"
        Me.lblHeyabangou.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHeyabangou.Size = New System.Drawing.Size(360, 27)
        Me.lblHeyabangou.TabIndex = 30
        Me.lblHeyabangou.Text = "部屋番号"
        Me.lblHeyabangou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'dgvSeikyu
        '
        Me.dgvSeikyu.AllowUserToAddRows = False
        Me.dgvSeikyu.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvSeikyu.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvSeikyu.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyu.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSeikyu, Me.colSeikyuSeq, Me.colSeikyukoumoku, Me.colSeikyugaku, Me.colZeikubun, Me.colZeigaku, Me.colNyukinid, Me.colNyukinSeq, Me.colNyukinbi, Me.colNyukingaku, Me.colMishugaku, Me.colNyukinkbn, Me.colSeikyu_hid, Me.colSeikyuSeq_hid, Me.colKBN})
        Me.dgvSeikyu.EnableHeadersVisualStyles = False
        Me.dgvSeikyu.Location = New System.Drawing.Point(25, 199)
        Me.dgvSeikyu.Name = "dgvSeikyu"
        Me.dgvSeikyu.ReadOnly = True
        Me.dgvSeikyu.RowHeadersVisible = False
        Me.dgvSeikyu.RowHeadersWidth = 51
        Me.dgvSeikyu.RowTemplate.Height = 25
        Me.dgvSeikyu.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyu.Size = New System.Drawing.Size(937, 198)
        Me.dgvSeikyu.TabIndex = 100
        Me.dgvSeikyu.TabStop = False
        '
        'txtNyukin
        '
        Me.txtNyukin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukin.Location = New System.Drawing.Point(327, 412)
        Me.txtNyukin.Name = "txtNyukin"
        Me.txtNyukin.Size = New System.Drawing.Size(110, 27)
        Me.txtNyukin.TabIndex = 0
        Me.txtNyukin.Value = Nothing
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(270, 415)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(48, 20)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "入金日"
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(443, 415)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(61, 20)
        Me.Label14.TabIndex = 1
        Me.Label14.Text = "入金区分"
        '
        'cmbNyukin_KBN
        '
        Me.cmbNyukin_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_KBN.FormattingEnabled = True
        Me.cmbNyukin_KBN.Location = New System.Drawing.Point(514, 411)
        Me.cmbNyukin_KBN.Name = "cmbNyukin_KBN"
        Me.cmbNyukin_KBN.Size = New System.Drawing.Size(110, 28)
        Me.cmbNyukin_KBN.TabIndex = 1
        '
        'btnIkkatsu
        '
        Me.btnIkkatsu.BackColor = System.Drawing.Color.Crimson
        Me.btnIkkatsu.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnIkkatsu.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIkkatsu.Location = New System.Drawing.Point(158, 408)
        Me.btnIkkatsu.Name = "btnIkkatsu"
        Me.btnIkkatsu.Size = New System.Drawing.Size(105, 35)
        Me.btnIkkatsu.TabIndex = 2
        Me.btnIkkatsu.Text = "一括消込"
        Me.btnIkkatsu.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnIkkatsu.UseVisualStyleBackColor = False
        '
        'txtKeiyaku_id
        '
        Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeiyaku_id.Location = New System.Drawing.Point(105, 15)
        Me.txtKeiyaku_id.MaxLength = 9
        Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
        Me.txtKeiyaku_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKeiyaku_id.Size = New System.Drawing.Size(150, 27)
        Me.txtKeiyaku_id.TabIndex = 33
        Me.txtKeiyaku_id.Visible = False
        '
        'txtSeikyu_id
        '
        Me.txtSeikyu_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeikyu_id.Location = New System.Drawing.Point(266, 15)
        Me.txtSeikyu_id.MaxLength = 9
        Me.txtSeikyu_id.Name = "txtSeikyu_id"
        Me.txtSeikyu_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyu_id.Size = New System.Drawing.Size(150, 27)
        Me.txtSeikyu_id.TabIndex = 34
        Me.txtSeikyu_id.Visible = False
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUpdateTime.Location = New System.Drawing.Point(427, 15)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtUpdateTime.Size = New System.Drawing.Size(221, 27)
        Me.txtUpdateTime.TabIndex = 35
        Me.txtUpdateTime.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 152)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 37
        Me.Label2.Text = "家賃月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyutsuki
        '
        Me.lblSeikyutsuki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyutsuki.Location = New System.Drawing.Point(105, 152)
        Me.lblSeikyutsuki.Name = "lblSeikyutsuki"
        Me.lblSeikyutsuki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyutsuki.Size = New System.Drawing.Size(110, 27)
        Me.lblSeikyutsuki.TabIndex = 36
        Me.lblSeikyutsuki.Text = "家賃月"
        Me.lblSeikyutsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 119)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 27)
        Me.Label3.TabIndex = 39
        Me.Label3.Text = "契約日"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeiyakubi
        '
        Me.lblKeiyakubi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiyakubi.Location = New System.Drawing.Point(105, 119)
        Me.lblKeiyakubi.Name = "lblKeiyakubi"
        Me.lblKeiyakubi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKeiyakubi.Size = New System.Drawing.Size(110, 27)
        Me.lblKeiyakubi.TabIndex = 38
        Me.lblKeiyakubi.Text = "契約日"
        Me.lblKeiyakubi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(383, 119)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(61, 27)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "契約期間"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeiyakukikanFrom
        '
        Me.lblKeiyakukikanFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiyakukikanFrom.Location = New System.Drawing.Point(463, 119)
        Me.lblKeiyakukikanFrom.Name = "lblKeiyakukikanFrom"
        Me.lblKeiyakukikanFrom.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKeiyakukikanFrom.Size = New System.Drawing.Size(110, 27)
        Me.lblKeiyakukikanFrom.TabIndex = 40
        Me.lblKeiyakukikanFrom.Text = "契約期間From"
        Me.lblKeiyakukikanFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(578, 119)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(22, 27)
        Me.Label12.TabIndex = 43
        Me.Label12.Text = "～"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKeiyakukikanTo
        '
        Me.lblKeiyakukikanTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiyakukikanTo.Location = New System.Drawing.Point(605, 119)
        Me.lblKeiyakukikanTo.Name = "lblKeiyakukikanTo"
        Me.lblKeiyakukikanTo.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKeiyakukikanTo.Size = New System.Drawing.Size(110, 27)
        Me.lblKeiyakukikanTo.TabIndex = 42
        Me.lblKeiyakukikanTo.Text = "契約期間To"
        Me.lblKeiyakukikanTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(772, 119)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 27)
        Me.Label16.TabIndex = 45
        Me.Label16.Text = "解約日"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaiyakubi
        '
        Me.lblKaiyakubi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaiyakubi.Location = New System.Drawing.Point(852, 119)
        Me.lblKaiyakubi.Name = "lblKaiyakubi"
        Me.lblKaiyakubi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKaiyakubi.Size = New System.Drawing.Size(110, 27)
        Me.lblKaiyakubi.TabIndex = 44
        Me.lblKaiyakubi.Text = "解約日"
        Me.lblKaiyakubi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSeikyuSokin
        '
        Me.btnSeikyuSokin.BackColor = System.Drawing.Color.SeaGreen
        Me.btnSeikyuSokin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyuSokin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSeikyuSokin.Location = New System.Drawing.Point(25, 408)
        Me.btnSeikyuSokin.Name = "btnSeikyuSokin"
        Me.btnSeikyuSokin.Size = New System.Drawing.Size(105, 35)
        Me.btnSeikyuSokin.TabIndex = 6
        Me.btnSeikyuSokin.Text = "請求額訂正"
        Me.btnSeikyuSokin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSeikyuSokin.UseVisualStyleBackColor = False
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(654, 20)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(25, 22)
        Me.lblRow.TabIndex = 115
        Me.lblRow.Text = "-1"
        Me.lblRow.Visible = False
        '
        'colSeikyu
        '
        Me.colSeikyu.DataPropertyName = "SEIKYU_ID"
        Me.colSeikyu.HeaderText = "請求ID"
        Me.colSeikyu.MinimumWidth = 6
        Me.colSeikyu.Name = "colSeikyu"
        Me.colSeikyu.ReadOnly = True
        Me.colSeikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyu.Width = 90
        '
        'colSeikyuSeq
        '
        Me.colSeikyuSeq.DataPropertyName = "SEIKYU_SEQ_NO"
        Me.colSeikyuSeq.HeaderText = "請求連番"
        Me.colSeikyuSeq.MinimumWidth = 6
        Me.colSeikyuSeq.Name = "colSeikyuSeq"
        Me.colSeikyuSeq.ReadOnly = True
        Me.colSeikyuSeq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyuSeq.Width = 75
        '
        'colSeikyukoumoku
        '
        Me.colSeikyukoumoku.DataPropertyName = "NYUKIN_ITEM_MEI"
        Me.colSeikyukoumoku.HeaderText = "請求項目"
        Me.colSeikyukoumoku.MinimumWidth = 6
        Me.colSeikyukoumoku.Name = "colSeikyukoumoku"
        Me.colSeikyukoumoku.ReadOnly = True
        Me.colSeikyukoumoku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyukoumoku.Width = 135
        '
        'colSeikyugaku
        '
        Me.colSeikyugaku.DataPropertyName = "SEIKYU_GAKU"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle3.Format = "#,0"
        DataGridViewCellStyle3.NullValue = Nothing
        Me.colSeikyugaku.DefaultCellStyle = DataGridViewCellStyle3
        Me.colSeikyugaku.HeaderText = "請求額"
        Me.colSeikyugaku.MinimumWidth = 6
        Me.colSeikyugaku.Name = "colSeikyugaku"
        Me.colSeikyugaku.ReadOnly = True
        Me.colSeikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colZeikubun
        '
        Me.colZeikubun.DataPropertyName = "TAX_KBN"
        Me.colZeikubun.HeaderText = "税区分"
        Me.colZeikubun.MinimumWidth = 6
        Me.colZeikubun.Name = "colZeikubun"
        Me.colZeikubun.ReadOnly = True
        Me.colZeikubun.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeikubun.Width = 60
        '
        'colZeigaku
        '
        Me.colZeigaku.DataPropertyName = "TAX_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colZeigaku.DefaultCellStyle = DataGridViewCellStyle5
        Me.colZeigaku.HeaderText = "税額"
        Me.colZeigaku.MinimumWidth = 6
        Me.colZeigaku.Name = "colZeigaku"
        Me.colZeigaku.ReadOnly = True
        Me.colZeigaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZeigaku.Width = 80
        '
        'colNyukinid
        '
        Me.colNyukinid.DataPropertyName = "NYUKIN_ID"
        Me.colNyukinid.HeaderText = "入金ID"
        Me.colNyukinid.MinimumWidth = 6
        Me.colNyukinid.Name = "colNyukinid"
        Me.colNyukinid.ReadOnly = True
        Me.colNyukinid.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNyukinid.Visible = False
        Me.colNyukinid.Width = 135
        '
        'colNyukinSeq
        '
        Me.colNyukinSeq.DataPropertyName = "NYUKIN_SEQ"
        Me.colNyukinSeq.HeaderText = "入金連番"
        Me.colNyukinSeq.MinimumWidth = 6
        Me.colNyukinSeq.Name = "colNyukinSeq"
        Me.colNyukinSeq.ReadOnly = True
        Me.colNyukinSeq.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNyukinSeq.Visible = False
        Me.colNyukinSeq.Width = 125
        '
        'colNyukinbi
        '
        Me.colNyukinbi.DataPropertyName = "NYUKIN_DATE"
        DataGridViewCellStyle9.Format = "d"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colNyukinbi.DefaultCellStyle = DataGridViewCellStyle9
        Me.colNyukinbi.HeaderText = "入金日"
        Me.colNyukinbi.Name = "colNyukinbi"
        Me.colNyukinbi.ReadOnly = True
        '
        'colNyukingaku
        '
        Me.colNyukingaku.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colNyukingaku.DefaultCellStyle = DataGridViewCellStyle11
        Me.colNyukingaku.HeaderText = "入金額"
        Me.colNyukingaku.MinimumWidth = 6
        Me.colNyukingaku.Name = "colNyukingaku"
        Me.colNyukingaku.ReadOnly = True
        Me.colNyukingaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colMishugaku
        '
        Me.colMishugaku.DataPropertyName = "MISHU_GAKU"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colMishugaku.DefaultCellStyle = DataGridViewCellStyle12
        Me.colMishugaku.HeaderText = "未収金"
        Me.colMishugaku.MinimumWidth = 6
        Me.colMishugaku.Name = "colMishugaku"
        Me.colMishugaku.ReadOnly = True
        Me.colMishugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colMishugaku.Width = 80
        '
        'colNyukinkbn
        '
        Me.colNyukinkbn.DataPropertyName = "NYUKIN_KBN"
        Me.colNyukinkbn.HeaderText = "入金区分"
        Me.colNyukinkbn.Name = "colNyukinkbn"
        Me.colNyukinkbn.ReadOnly = True
        Me.colNyukinkbn.Width = 90
        '
        'colSeikyu_hid
        '
        Me.colSeikyu_hid.DataPropertyName = "SEIKYU_ID"
        Me.colSeikyu_hid.HeaderText = "請求ID(隠し項目)"
        Me.colSeikyu_hid.MinimumWidth = 6
        Me.colSeikyu_hid.Name = "colSeikyu_hid"
        Me.colSeikyu_hid.ReadOnly = True
        Me.colSeikyu_hid.Visible = False
        Me.colSeikyu_hid.Width = 125
        '
        'colSeikyuSeq_hid
        '
        Me.colSeikyuSeq_hid.DataPropertyName = "SEIKYU_SEQ_NO"
        Me.colSeikyuSeq_hid.HeaderText = "請求連番(隠し項目)"
        Me.colSeikyuSeq_hid.MinimumWidth = 6
        Me.colSeikyuSeq_hid.Name = "colSeikyuSeq_hid"
        Me.colSeikyuSeq_hid.ReadOnly = True
        Me.colSeikyuSeq_hid.Visible = False
        Me.colSeikyuSeq_hid.Width = 125
        '
        'colKBN
        '
        Me.colKBN.DataPropertyName = "KBN"
        Me.colKBN.HeaderText = "区分"
        Me.colKBN.Name = "colKBN"
        Me.colKBN.ReadOnly = True
        Me.colKBN.Visible = False
        '
        'frmKeiyakuNyukinDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(984, 484)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.btnSeikyuSokin)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblKaiyakubi)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblKeiyakukikanTo)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblKeiyakukikanFrom)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblKeiyakubi)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblSeikyutsuki)
        Me.Controls.Add(Me.txtUpdateTime)
        Me.Controls.Add(Me.txtSeikyu_id)
        Me.Controls.Add(Me.txtKeiyaku_id)
        Me.Controls.Add(Me.btnIkkatsu)
        Me.Controls.Add(Me.cmbNyukin_KBN)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtNyukin)
        Me.Controls.Add(Me.lblHeyabangou)
        Me.Controls.Add(Me.lblSeikyusaki)
        Me.Controls.Add(Me.lblSeikyugoukei)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSeikyuhi)
        Me.Controls.Add(Me.lblKeiyakusha)
        Me.Controls.Add(Me.lblBukkenmei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnDel)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.btnIns)
        Me.Controls.Add(Me.dgvSeikyu)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKeiyakuNyukinDetail"
        Me.Text = "請求詳細画面"
        CType(Me.dgvSeikyu, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
