<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmSeikyushoMake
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
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnShuturyoku = New System.Windows.Forms.Button()
        Me.txtSeikyutsuki = New REMS.NullableDateTimePicker2()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbShuturyokukubun = New System.Windows.Forms.ComboBox()
        Me.txtSeikyuid = New System.Windows.Forms.TextBox()
        Me.btnSeikyu = New System.Windows.Forms.Button()
        Me.cmbShuturyokutanni = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblSeikyu = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSentaku = New System.Windows.Forms.Button()
        Me.btnkaizyo = New System.Windows.Forms.Button()
        Me.dgvSeikyuList = New System.Windows.Forms.DataGridView()
        Me.colCheckBox = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colSeikyusaki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBukken = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHeya = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyutsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyubi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyu = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colGaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakiID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeqNo = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.txtSeikyutsuki_From = New REMS.NullableDateTimePicker2()
        Me.txtSeikyubi_From = New REMS.NullableDateTimePicker2()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtSeikyubi = New REMS.NullableDateTimePicker2()
        Me.lblLimitDateTitle = New System.Windows.Forms.Label()
        Me.txtLimit_DATE = New REMS.NullableDateTimePicker2()
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.btnSearch.Location = New System.Drawing.Point(972, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 8
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1091, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 9
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnShuturyoku
        '
        Me.btnShuturyoku.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnShuturyoku.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnShuturyoku.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnShuturyoku.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnShuturyoku.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnShuturyoku.Location = New System.Drawing.Point(1091, 568)
        Me.btnShuturyoku.Name = "btnShuturyoku"
        Me.btnShuturyoku.Size = New System.Drawing.Size(105, 35)
        Me.btnShuturyoku.TabIndex = 10
        Me.btnShuturyoku.Text = "出力"
        Me.btnShuturyoku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnShuturyoku.UseVisualStyleBackColor = False
        '
        'txtSeikyutsuki
        '
        Me.txtSeikyutsuki.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki.Location = New System.Drawing.Point(294, 64)
        Me.txtSeikyutsuki.Name = "txtSeikyutsuki"
        Me.txtSeikyutsuki.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki.TabIndex = 1
        Me.txtSeikyutsuki.Value = Nothing
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "家賃月"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(262, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(27, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "～"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbShuturyokukubun
        '
        Me.cmbShuturyokukubun.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShuturyokukubun.FormattingEnabled = True
        Me.cmbShuturyokukubun.Location = New System.Drawing.Point(123, 130)
        Me.cmbShuturyokukubun.Name = "cmbShuturyokukubun"
        Me.cmbShuturyokukubun.Size = New System.Drawing.Size(166, 28)
        Me.cmbShuturyokukubun.TabIndex = 6
        '
        'txtSeikyuid
        '
        Me.txtSeikyuid.Location = New System.Drawing.Point(123, 97)
        Me.txtSeikyuid.MaxLength = 9
        Me.txtSeikyuid.Name = "txtSeikyuid"
        Me.txtSeikyuid.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyuid.Size = New System.Drawing.Size(100, 27)
        Me.txtSeikyuid.TabIndex = 4
        '
        'btnSeikyu
        '
        Me.btnSeikyu.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSeikyu.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyu.Location = New System.Drawing.Point(229, 97)
        Me.btnSeikyu.Name = "btnSeikyu"
        Me.btnSeikyu.Size = New System.Drawing.Size(27, 27)
        Me.btnSeikyu.TabIndex = 5
        Me.btnSeikyu.Text = "🔍"
        Me.btnSeikyu.UseVisualStyleBackColor = True
        '
        'cmbShuturyokutanni
        '
        Me.cmbShuturyokutanni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbShuturyokutanni.FormattingEnabled = True
        Me.cmbShuturyokutanni.Location = New System.Drawing.Point(420, 130)
        Me.cmbShuturyokutanni.Name = "cmbShuturyokutanni"
        Me.cmbShuturyokutanni.Size = New System.Drawing.Size(133, 28)
        Me.cmbShuturyokutanni.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(24, 130)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 28)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "出力区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 97)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(63, 27)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "請求先ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu
        '
        Me.lblSeikyu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu.Location = New System.Drawing.Point(261, 97)
        Me.lblSeikyu.Name = "lblSeikyu"
        Me.lblSeikyu.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu.Size = New System.Drawing.Size(460, 27)
        Me.lblSeikyu.TabIndex = 5
        Me.lblSeikyu.Text = "請求先名"
        Me.lblSeikyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(321, 130)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 28)
        Me.Label6.TabIndex = 7
        Me.Label6.Text = "出力単位"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSentaku
        '
        Me.btnSentaku.Location = New System.Drawing.Point(25, 172)
        Me.btnSentaku.Name = "btnSentaku"
        Me.btnSentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnSentaku.TabIndex = 9
        Me.btnSentaku.TabStop = False
        Me.btnSentaku.Text = "全選択"
        Me.btnSentaku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnSentaku.UseVisualStyleBackColor = True
        '
        'btnkaizyo
        '
        Me.btnkaizyo.Location = New System.Drawing.Point(121, 172)
        Me.btnkaizyo.Name = "btnkaizyo"
        Me.btnkaizyo.Size = New System.Drawing.Size(90, 30)
        Me.btnkaizyo.TabIndex = 10
        Me.btnkaizyo.TabStop = False
        Me.btnkaizyo.Text = "全解除"
        Me.btnkaizyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnkaizyo.UseVisualStyleBackColor = True
        '
        'dgvSeikyuList
        '
        Me.dgvSeikyuList.AllowUserToAddRows = False
        Me.dgvSeikyuList.AllowUserToDeleteRows = False
        Me.dgvSeikyuList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.dgvSeikyuList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.True
        Me.dgvSeikyuList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvSeikyuList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvSeikyuList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colCheckBox, Me.colSeikyusaki, Me.colBukken, Me.colHeya, Me.colSeikyutsuki, Me.colSeikyubi, Me.colSeikyu, Me.colGaku, Me.colZei, Me.colKeiyakuID, Me.colSeikyuID, Me.colSeikyusakiID, Me.colSeqNo})
        Me.dgvSeikyuList.EnableHeadersVisualStyles = False
        Me.dgvSeikyuList.Location = New System.Drawing.Point(25, 208)
        Me.dgvSeikyuList.Name = "dgvSeikyuList"
        Me.dgvSeikyuList.RowHeadersVisible = False
        Me.dgvSeikyuList.RowHeadersWidth = 51
        Me.dgvSeikyuList.RowHeadersWidthSizeMode = System.Windows.Forms.DataGridViewRowHeadersWidthSizeMode.DisableResizing
        Me.dgvSeikyuList.RowTemplate.Height = 25
        Me.dgvSeikyuList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvSeikyuList.Size = New System.Drawing.Size(1183, 351)
        Me.dgvSeikyuList.TabIndex = 133
        Me.dgvSeikyuList.TabStop = False
        '
        'colCheckBox
        '
        Me.colCheckBox.Frozen = True
        Me.colCheckBox.HeaderText = "#"
        Me.colCheckBox.MinimumWidth = 6
        Me.colCheckBox.Name = "colCheckBox"
        Me.colCheckBox.Width = 40
        '
        'colSeikyusaki
        '
        Me.colSeikyusaki.Frozen = True
        Me.colSeikyusaki.HeaderText = "請求先"
        Me.colSeikyusaki.MinimumWidth = 6
        Me.colSeikyusaki.Name = "colSeikyusaki"
        Me.colSeikyusaki.ReadOnly = True
        Me.colSeikyusaki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusaki.Width = 230
        '
        'colBukken
        '
        Me.colBukken.HeaderText = "物件名"
        Me.colBukken.MinimumWidth = 6
        Me.colBukken.Name = "colBukken"
        Me.colBukken.ReadOnly = True
        Me.colBukken.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBukken.Width = 260
        '
        'colHeya
        '
        Me.colHeya.HeaderText = "部屋番号"
        Me.colHeya.MinimumWidth = 6
        Me.colHeya.Name = "colHeya"
        Me.colHeya.ReadOnly = True
        Me.colHeya.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHeya.Width = 80
        '
        'colSeikyutsuki
        '
        Me.colSeikyutsuki.HeaderText = "家賃月"
        Me.colSeikyutsuki.MinimumWidth = 6
        Me.colSeikyutsuki.Name = "colSeikyutsuki"
        Me.colSeikyutsuki.ReadOnly = True
        Me.colSeikyutsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyutsuki.Width = 80
        '
        'colSeikyubi
        '
        Me.colSeikyubi.HeaderText = "請求締日"
        Me.colSeikyubi.Name = "colSeikyubi"
        Me.colSeikyubi.ReadOnly = True
        Me.colSeikyubi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSeikyu
        '
        Me.colSeikyu.HeaderText = "請求項目"
        Me.colSeikyu.MinimumWidth = 6
        Me.colSeikyu.Name = "colSeikyu"
        Me.colSeikyu.ReadOnly = True
        Me.colSeikyu.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyu.Width = 150
        '
        'colGaku
        '
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        DataGridViewCellStyle8.NullValue = Nothing
        Me.colGaku.DefaultCellStyle = DataGridViewCellStyle8
        Me.colGaku.HeaderText = "請求額"
        Me.colGaku.MinimumWidth = 6
        Me.colGaku.Name = "colGaku"
        Me.colGaku.ReadOnly = True
        Me.colGaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colGaku.Width = 125
        '
        'colZei
        '
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colZei.DefaultCellStyle = DataGridViewCellStyle9
        Me.colZei.HeaderText = "税額"
        Me.colZei.MinimumWidth = 6
        Me.colZei.Name = "colZei"
        Me.colZei.ReadOnly = True
        Me.colZei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colKeiyakuID
        '
        Me.colKeiyakuID.HeaderText = "契約ID"
        Me.colKeiyakuID.MinimumWidth = 6
        Me.colKeiyakuID.Name = "colKeiyakuID"
        Me.colKeiyakuID.ReadOnly = True
        Me.colKeiyakuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKeiyakuID.Visible = False
        '
        'colSeikyuID
        '
        Me.colSeikyuID.HeaderText = "請求ID"
        Me.colSeikyuID.MinimumWidth = 6
        Me.colSeikyuID.Name = "colSeikyuID"
        Me.colSeikyuID.ReadOnly = True
        Me.colSeikyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyuID.Visible = False
        '
        'colSeikyusakiID
        '
        Me.colSeikyusakiID.HeaderText = "請求先ID"
        Me.colSeikyusakiID.MinimumWidth = 6
        Me.colSeikyusakiID.Name = "colSeikyusakiID"
        Me.colSeikyusakiID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusakiID.Visible = False
        Me.colSeikyusakiID.Width = 125
        '
        'colSeqNo
        '
        Me.colSeqNo.HeaderText = "連番"
        Me.colSeqNo.Name = "colSeqNo"
        Me.colSeqNo.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeqNo.Visible = False
        '
        'txtSeikyutsuki_From
        '
        Me.txtSeikyutsuki_From.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki_From.Location = New System.Drawing.Point(123, 64)
        Me.txtSeikyutsuki_From.Name = "txtSeikyutsuki_From"
        Me.txtSeikyutsuki_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki_From.TabIndex = 0
        Me.txtSeikyutsuki_From.Value = Nothing
        '
        'txtSeikyubi_From
        '
        Me.txtSeikyubi_From.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyubi_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyubi_From.Location = New System.Drawing.Point(559, 64)
        Me.txtSeikyubi_From.Name = "txtSeikyubi_From"
        Me.txtSeikyubi_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyubi_From.TabIndex = 2
        Me.txtSeikyubi_From.Value = Nothing
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(698, 64)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(27, 27)
        Me.Label5.TabIndex = 3
        Me.Label5.Text = "～"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(469, 64)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "請求締日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyubi
        '
        Me.txtSeikyubi.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyubi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyubi.Location = New System.Drawing.Point(730, 64)
        Me.txtSeikyubi.Name = "txtSeikyubi"
        Me.txtSeikyubi.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyubi.TabIndex = 3
        Me.txtSeikyubi.Value = Nothing
        '
        'lblLimitDateTitle
        '
        Me.lblLimitDateTitle.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblLimitDateTitle.Location = New System.Drawing.Point(849, 573)
        Me.lblLimitDateTitle.Name = "lblLimitDateTitle"
        Me.lblLimitDateTitle.Size = New System.Drawing.Size(80, 27)
        Me.lblLimitDateTitle.TabIndex = 134
        Me.lblLimitDateTitle.Text = "振込期限"
        Me.lblLimitDateTitle.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtLimit_DATE
        '
        Me.txtLimit_DATE.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.txtLimit_DATE.CustomFormat = ""
        Me.txtLimit_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtLimit_DATE.Location = New System.Drawing.Point(932, 573)
        Me.txtLimit_DATE.Name = "txtLimit_DATE"
        Me.txtLimit_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtLimit_DATE.TabIndex = 135
        Me.txtLimit_DATE.Value = Nothing
        '
        'frmSeikyushoMake
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1234, 615)
        Me.Controls.Add(Me.lblLimitDateTitle)
        Me.Controls.Add(Me.txtLimit_DATE)
        Me.Controls.Add(Me.txtSeikyubi_From)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSeikyubi)
        Me.Controls.Add(Me.txtSeikyutsuki_From)
        Me.Controls.Add(Me.btnkaizyo)
        Me.Controls.Add(Me.btnSentaku)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblSeikyu)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbShuturyokutanni)
        Me.Controls.Add(Me.btnSeikyu)
        Me.Controls.Add(Me.txtSeikyuid)
        Me.Controls.Add(Me.cmbShuturyokukubun)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSeikyutsuki)
        Me.Controls.Add(Me.btnShuturyoku)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.dgvSeikyuList)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmSeikyushoMake"
        Me.Text = "請求書作成"
        CType(Me.dgvSeikyuList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnShuturyoku As Button
    Friend WithEvents txtSeikyutsuki As NullableDateTimePicker2
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbShuturyokukubun As ComboBox
    Friend WithEvents txtSeikyuid As TextBox
    Friend WithEvents btnSeikyu As Button
    Friend WithEvents cmbShuturyokutanni As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblSeikyu As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents btnSentaku As Button
    Friend WithEvents btnkaizyo As Button
    Friend WithEvents dgvSeikyuList As DataGridView
    Friend WithEvents txtSeikyutsuki_From As NullableDateTimePicker2
    Friend WithEvents txtSeikyubi_From As NullableDateTimePicker2
    Friend WithEvents Label5 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtSeikyubi As NullableDateTimePicker2
    Friend WithEvents lblLimitDateTitle As Label
    Friend WithEvents txtLimit_DATE As NullableDateTimePicker2
    Friend WithEvents colCheckBox As DataGridViewCheckBoxColumn
    Friend WithEvents colSeikyusaki As DataGridViewTextBoxColumn
    Friend WithEvents colBukken As DataGridViewTextBoxColumn
    Friend WithEvents colHeya As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyutsuki As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyubi As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyu As DataGridViewTextBoxColumn
    Friend WithEvents colGaku As DataGridViewTextBoxColumn
    Friend WithEvents colZei As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuID As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuID As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusakiID As DataGridViewTextBoxColumn
    Friend WithEvents colSeqNo As DataGridViewTextBoxColumn
End Class
