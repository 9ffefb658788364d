Partial Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart2()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.txtKeiyaku_kakutei_date.Size = New System.Drawing.Size(129, 25)
        Me.txtKeiyaku_kakutei_date.TabIndex = 10
        Me.txtKeiyaku_kakutei_date.Value = Nothing
        Me.txtNotice_print_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNotice_print_date.Location = New System.Drawing.Point(108, 253)
        Me.txtNotice_print_date.Name = "txtNotice_print_date"
        Me.txtNotice_print_date.Size = New System.Drawing.Size(133, 25)
        Me.txtNotice_print_date.TabIndex = 7
        Me.txtNotice_print_date.Value = Nothing
        Me.txtRenew_notice_yotei_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtRenew_notice_yotei_date.Location = New System.Drawing.Point(385, 224)
        Me.txtRenew_notice_yotei_date.Name = "txtRenew_notice_yotei_date"
        Me.txtRenew_notice_yotei_date.Size = New System.Drawing.Size(133, 25)
        Me.txtRenew_notice_yotei_date.TabIndex = 6
        Me.txtRenew_notice_yotei_date.Value = Nothing
        Me.txtKeiyaku_kikan_to.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKeiyaku_kikan_to.Location = New System.Drawing.Point(274, 167)
        Me.txtKeiyaku_kikan_to.Name = "txtKeiyaku_kikan_to"
        Me.txtKeiyaku_kikan_to.Size = New System.Drawing.Size(133, 25)
        Me.txtKeiyaku_kikan_to.TabIndex = 2
        Me.txtKeiyaku_kikan_to.Value = Nothing
        Me.txtKeiyaku_kikan_from.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKeiyaku_kikan_from.Location = New System.Drawing.Point(108, 167)
        Me.txtKeiyaku_kikan_from.Name = "txtKeiyaku_kikan_from"
        Me.txtKeiyaku_kikan_from.Size = New System.Drawing.Size(133, 25)
        Me.txtKeiyaku_kikan_from.TabIndex = 1
        Me.txtKeiyaku_kikan_from.Value = Nothing
        Me.txtKeiyaku_date.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKeiyaku_date.Location = New System.Drawing.Point(108, 139)
        Me.txtKeiyaku_date.Name = "txtKeiyaku_date"
        Me.txtKeiyaku_date.Size = New System.Drawing.Size(133, 25)
        Me.txtKeiyaku_date.TabIndex = 0
        Me.txtKeiyaku_date.Value = Nothing
        Me.btnKeiyaku.BackColor = System.Drawing.Color.PowderBlue
        Me.btnKeiyaku.Enabled = False
        Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyaku.Location = New System.Drawing.Point(614, 385)
        Me.btnKeiyaku.Margin = New System.Windows.Forms.Padding(2)
        Me.btnKeiyaku.Name = "btnKeiyaku"
        Me.btnKeiyaku.Size = New System.Drawing.Size(90, 23)
        Me.btnKeiyaku.TabIndex = 23
        Me.btnKeiyaku.Text = "契約更新"
        Me.btnKeiyaku.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnKeiyaku.UseVisualStyleBackColor = False
        Me.Label58.BackColor = System.Drawing.Color.SeaGreen
        Me.Label58.ForeColor = System.Drawing.Color.White
        Me.Label58.Location = New System.Drawing.Point(602, 361)
        Me.Label58.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label58.Name = "Label58"
        Me.Label58.Size = New System.Drawing.Size(530, 22)
        Me.Label58.TabIndex = 114
        Me.Label58.Text = "契約更新"
        Me.Label58.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label57.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label57.Location = New System.Drawing.Point(15, 410)
        Me.Label57.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label57.Name = "Label57"
        Me.Label57.Size = New System.Drawing.Size(64, 25)
        Me.Label57.TabIndex = 22
        Me.Label57.Text = "備考2"
        Me.Label57.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBiko2.Location = New System.Drawing.Point(108, 410)
        Me.txtBiko2.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBiko2.MaxLength = 100
        Me.txtBiko2.Name = "txtBiko2"
        Me.txtBiko2.Size = New System.Drawing.Size(436, 25)
        Me.txtBiko2.TabIndex = 22
        Me.Label56.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label56.Location = New System.Drawing.Point(15, 384)
        Me.Label56.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label56.Name = "Label56"
        Me.Label56.Size = New System.Drawing.Size(64, 25)
        Me.Label56.TabIndex = 21
        Me.Label56.Text = "備考1"
        Me.Label56.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBiko1.Location = New System.Drawing.Point(108, 384)
        Me.txtBiko1.Margin = New System.Windows.Forms.Padding(2)
        Me.txtBiko1.MaxLength = 100
        Me.txtBiko1.Name = "txtBiko1"
        Me.txtBiko1.Size = New System.Drawing.Size(436, 25)
        Me.txtBiko1.TabIndex = 21
        Me.Label55.BackColor = System.Drawing.Color.SeaGreen
        Me.Label55.ForeColor = System.Drawing.Color.White
        Me.Label55.Location = New System.Drawing.Point(2, 361)
        Me.Label55.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(590, 22)
        Me.Label55.TabIndex = 109
        Me.Label55.Text = "補足事項"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label50.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label50.Location = New System.Drawing.Point(881, 139)
        Me.Label50.Margin = New System.Windows.Forms.Padding(0)
        Me.Label50.Name = "Label50"
        Me.Label50.Size = New System.Drawing.Size(91, 25)
        Me.Label50.TabIndex = 10
        Me.Label50.Text = "契約確定日"
        Me.Label50.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbKeiyaku_status.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyaku_status.FormattingEnabled = True
        Me.cmbKeiyaku_status.Location = New System.Drawing.Point(716, 139)
        Me.cmbKeiyaku_status.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKeiyaku_status.Name = "cmbKeiyaku_status"
        Me.cmbKeiyaku_status.Size = New System.Drawing.Size(129, 26)
        Me.cmbKeiyaku_status.TabIndex = 9
        Me.Label54.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label54.Location = New System.Drawing.Point(614, 139)
        Me.Label54.Margin = New System.Windows.Forms.Padding(0)
        Me.Label54.Name = "Label54"
        Me.Label54.Size = New System.Drawing.Size(64, 26)
        Me.Label54.TabIndex = 9
        Me.Label54.Text = "契約状態"
        Me.Label54.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbKys_hosho_seq_no2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKys_hosho_seq_no2.FormattingEnabled = True
        Me.cmbKys_hosho_seq_no2.Location = New System.Drawing.Point(716, 333)
        Me.cmbKys_hosho_seq_no2.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKys_hosho_seq_no2.Name = "cmbKys_hosho_seq_no2"
        Me.cmbKys_hosho_seq_no2.Size = New System.Drawing.Size(129, 26)
        Me.cmbKys_hosho_seq_no2.TabIndex = 20
        Me.Label53.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label53.Location = New System.Drawing.Point(614, 333)
        Me.Label53.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label53.Name = "Label53"
        Me.Label53.Size = New System.Drawing.Size(64, 26)
        Me.Label53.TabIndex = 20
        Me.Label53.Text = "保証人2"
        Me.Label53.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbKys_hosho_seq_no1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKys_hosho_seq_no1.FormattingEnabled = True
        Me.cmbKys_hosho_seq_no1.Location = New System.Drawing.Point(716, 306)
        Me.cmbKys_hosho_seq_no1.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKys_hosho_seq_no1.Name = "cmbKys_hosho_seq_no1"
        Me.cmbKys_hosho_seq_no1.Size = New System.Drawing.Size(129, 26)
        Me.cmbKys_hosho_seq_no1.TabIndex = 19
        Me.Label51.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label51.Location = New System.Drawing.Point(614, 306)
        Me.Label51.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label51.Name = "Label51"
        Me.Label51.Size = New System.Drawing.Size(64, 26)
        Me.Label51.TabIndex = 19
        Me.Label51.Text = "保証人1"
        Me.Label51.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label49.BackColor = System.Drawing.Color.SeaGreen
        Me.Label49.ForeColor = System.Drawing.Color.White
        Me.Label49.Location = New System.Drawing.Point(602, 282)
        Me.Label49.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label49.Name = "Label49"
        Me.Label49.Size = New System.Drawing.Size(530, 22)
        Me.Label49.TabIndex = 94
        Me.Label49.Text = "連帯保証人"
        Me.Label49.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCustomer_no.Location = New System.Drawing.Point(716, 253)
        Me.txtCustomer_no.Margin = New System.Windows.Forms.Padding(2)
        Me.txtCustomer_no.MaxLength = 100
        Me.txtCustomer_no.Name = "txtCustomer_no"
        Me.txtCustomer_no.Size = New System.Drawing.Size(409, 25)
        Me.txtCustomer_no.TabIndex = 14
        Me.Label47.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label47.Location = New System.Drawing.Point(614, 253)
        Me.Label47.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(64, 25)
        Me.Label47.TabIndex = 14
        Me.Label47.Text = "顧客番号"
        Me.Label47.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHosho_detail.Location = New System.Drawing.Point(716, 224)
        Me.txtHosho_detail.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHosho_detail.MaxLength = 100
        Me.txtHosho_detail.Name = "txtHosho_detail"
        Me.txtHosho_detail.Size = New System.Drawing.Size(409, 25)
        Me.txtHosho_detail.TabIndex = 13
        Me.Label44.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label44.Location = New System.Drawing.Point(614, 224)
        Me.Label44.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label44.Name = "Label44"
        Me.Label44.Size = New System.Drawing.Size(64, 25)
        Me.Label44.TabIndex = 13
        Me.Label44.Text = "補償内容"
        Me.Label44.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHosho_gys_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHosho_gys_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblHosho_gys_mei.Location = New System.Drawing.Point(849, 195)
        Me.lblHosho_gys_mei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblHosho_gys_mei.Name = "lblHosho_gys_mei"
        Me.lblHosho_gys_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHosho_gys_mei.Size = New System.Drawing.Size(276, 25)
        Me.lblHosho_gys_mei.TabIndex = 12
        Me.lblHosho_gys_mei.Text = "保証会社名"
        Me.lblHosho_gys_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnHosho.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHosho.Location = New System.Drawing.Point(820, 195)
        Me.btnHosho.Margin = New System.Windows.Forms.Padding(2)
        Me.btnHosho.Name = "btnHosho"
        Me.btnHosho.Size = New System.Drawing.Size(25, 25)
        Me.btnHosho.TabIndex = 12
        Me.btnHosho.Text = "🔍"
        Me.btnHosho.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHosho.UseVisualStyleBackColor = True
        Me.txtHosho_gys_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHosho_gys_id.Location = New System.Drawing.Point(716, 195)
        Me.txtHosho_gys_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtHosho_gys_id.MaxLength = 9
        Me.txtHosho_gys_id.Name = "txtHosho_gys_id"
        Me.txtHosho_gys_id.Size = New System.Drawing.Size(100, 25)
        Me.txtHosho_gys_id.TabIndex = 11
        Me.txtHosho_gys_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label48.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label48.Location = New System.Drawing.Point(614, 195)
        Me.Label48.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(64, 25)
        Me.Label48.TabIndex = 11
        Me.Label48.Text = "保証会社"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label46.BackColor = System.Drawing.Color.SeaGreen
        Me.Label46.ForeColor = System.Drawing.Color.White
        Me.Label46.Location = New System.Drawing.Point(602, 168)
        Me.Label46.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label46.Name = "Label46"
        Me.Label46.Size = New System.Drawing.Size(530, 22)
        Me.Label46.TabIndex = 31
        Me.Label46.Text = "家賃保証会社"
        Me.Label46.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSeikyu_tanto_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_tanto_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblSeikyu_tanto_mei.Location = New System.Drawing.Point(311, 333)
        Me.lblSeikyu_tanto_mei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblSeikyu_tanto_mei.Name = "lblSeikyu_tanto_mei"
        Me.lblSeikyu_tanto_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_tanto_mei.Size = New System.Drawing.Size(233, 25)
        Me.lblSeikyu_tanto_mei.TabIndex = 18
        Me.lblSeikyu_tanto_mei.Text = "担当者名"
        Me.lblSeikyu_tanto_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTantou2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTantou2.Location = New System.Drawing.Point(282, 333)
        Me.btnTantou2.Margin = New System.Windows.Forms.Padding(2)
        Me.btnTantou2.Name = "btnTantou2"
        Me.btnTantou2.Size = New System.Drawing.Size(25, 25)
        Me.btnTantou2.TabIndex = 18
        Me.btnTantou2.Text = "🔍"
        Me.btnTantou2.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTantou2.UseVisualStyleBackColor = True
        Me.txtSeikyu_tanto_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSeikyu_tanto_id.Location = New System.Drawing.Point(108, 333)
        Me.txtSeikyu_tanto_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtSeikyu_tanto_id.MaxLength = 20
        Me.txtSeikyu_tanto_id.Name = "txtSeikyu_tanto_id"
        Me.txtSeikyu_tanto_id.Size = New System.Drawing.Size(170, 25)
        Me.txtSeikyu_tanto_id.TabIndex = 17
        Me.Label45.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label45.Location = New System.Drawing.Point(15, 333)
        Me.Label45.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label45.Name = "Label45"
        Me.Label45.Size = New System.Drawing.Size(64, 25)
        Me.Label45.TabIndex = 17
        Me.Label45.Text = "請求担当"
        Me.Label45.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKeiyaku_tanto_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeiyaku_tanto_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKeiyaku_tanto_mei.Location = New System.Drawing.Point(311, 306)
        Me.lblKeiyaku_tanto_mei.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKeiyaku_tanto_mei.Name = "lblKeiyaku_tanto_mei"
        Me.lblKeiyaku_tanto_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKeiyaku_tanto_mei.Size = New System.Drawing.Size(233, 25)
        Me.lblKeiyaku_tanto_mei.TabIndex = 16
        Me.lblKeiyaku_tanto_mei.Text = "担当者名"
        Me.lblKeiyaku_tanto_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.btnTantou.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTantou.Location = New System.Drawing.Point(282, 306)
        Me.btnTantou.Margin = New System.Windows.Forms.Padding(2)
        Me.btnTantou.Name = "btnTantou"
        Me.btnTantou.Size = New System.Drawing.Size(25, 25)
        Me.btnTantou.TabIndex = 16
        Me.btnTantou.Text = "🔍"
        Me.btnTantou.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnTantou.UseVisualStyleBackColor = True
        Me.txtKeiyaku_tanto_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeiyaku_tanto_id.Location = New System.Drawing.Point(108, 306)
        Me.txtKeiyaku_tanto_id.Margin = New System.Windows.Forms.Padding(2)
        Me.txtKeiyaku_tanto_id.MaxLength = 20
        Me.txtKeiyaku_tanto_id.Name = "txtKeiyaku_tanto_id"
        Me.txtKeiyaku_tanto_id.Size = New System.Drawing.Size(170, 25)
        Me.txtKeiyaku_tanto_id.TabIndex = 15
        Me.Label43.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label43.Location = New System.Drawing.Point(15, 306)
        Me.Label43.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label43.Name = "Label43"
        Me.Label43.Size = New System.Drawing.Size(64, 25)
        Me.Label43.TabIndex = 15
        Me.Label43.Text = "契約担当"
        Me.Label43.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label42.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label42.Location = New System.Drawing.Point(485, 253)
        Me.Label42.Margin = New System.Windows.Forms.Padding(0)
        Me.Label42.Name = "Label42"
        Me.Label42.Size = New System.Drawing.Size(72, 25)
        Me.Label42.TabIndex = 32
        Me.Label42.Text = "日前まで"
        Me.Label42.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtCancel_days.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtCancel_days.Location = New System.Drawing.Point(385, 253)
        Me.txtCancel_days.Margin = New System.Windows.Forms.Padding(0)
        Me.txtCancel_days.MaxLength = 3
        Me.txtCancel_days.Name = "txtCancel_days"
        Me.txtCancel_days.Size = New System.Drawing.Size(100, 25)
        Me.txtCancel_days.TabIndex = 8
        Me.Label41.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label41.Location = New System.Drawing.Point(282, 253)
        Me.Label41.Margin = New System.Windows.Forms.Padding(0)
        Me.Label41.Name = "Label41"
        Me.Label41.Size = New System.Drawing.Size(91, 25)
        Me.Label41.TabIndex = 8
        Me.Label41.Text = "解約予告期間"
        Me.Label41.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label40.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label40.Location = New System.Drawing.Point(282, 224)
        Me.Label40.Margin = New System.Windows.Forms.Padding(0)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(100, 25)
        Me.Label40.TabIndex = 6
        Me.Label40.Text = "更新通知予定日"
        Me.Label40.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUsage.Location = New System.Drawing.Point(385, 195)
        Me.txtUsage.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUsage.MaxLength = 100
        Me.txtUsage.Name = "txtUsage"
        Me.txtUsage.Size = New System.Drawing.Size(159, 25)
        Me.txtUsage.TabIndex = 4
        Me.cmbKeiyaku_class_cd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyaku_class_cd.FormattingEnabled = True
        Me.cmbKeiyaku_class_cd.Location = New System.Drawing.Point(108, 195)
        Me.cmbKeiyaku_class_cd.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKeiyaku_class_cd.Name = "cmbKeiyaku_class_cd"
        Me.cmbKeiyaku_class_cd.Size = New System.Drawing.Size(133, 26)
        Me.cmbKeiyaku_class_cd.TabIndex = 3
        Me.Label39.BackColor = System.Drawing.Color.SeaGreen
        Me.Label39.ForeColor = System.Drawing.Color.White
        Me.Label39.Location = New System.Drawing.Point(2, 282)
        Me.Label39.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(590, 22)
        Me.Label39.TabIndex = 68
        Me.Label39.Text = "担当"
        Me.Label39.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label38.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label38.Location = New System.Drawing.Point(15, 253)
        Me.Label38.Margin = New System.Windows.Forms.Padding(0)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(91, 25)
        Me.Label38.TabIndex = 7
        Me.Label38.Text = "通知書印刷日"
        Me.Label38.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.cmbKeiyaku_renew_flg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyaku_renew_flg.FormattingEnabled = True
        Me.cmbKeiyaku_renew_flg.Location = New System.Drawing.Point(108, 224)
        Me.cmbKeiyaku_renew_flg.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbKeiyaku_renew_flg.Name = "cmbKeiyaku_renew_flg"
        Me.cmbKeiyaku_renew_flg.Size = New System.Drawing.Size(133, 26)
        Me.cmbKeiyaku_renew_flg.TabIndex = 5
        Me.Label37.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label37.Location = New System.Drawing.Point(15, 224)
        Me.Label37.Margin = New System.Windows.Forms.Padding(0)
        Me.Label37.Name = "Label37"
        Me.Label37.Size = New System.Drawing.Size(91, 26)
        Me.Label37.TabIndex = 5
        Me.Label37.Text = "契約更新業務"
        Me.Label37.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label36.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label36.Location = New System.Drawing.Point(282, 195)
        Me.Label36.Margin = New System.Windows.Forms.Padding(0)
        Me.Label36.Name = "Label36"
        Me.Label36.Size = New System.Drawing.Size(64, 25)
        Me.Label36.TabIndex = 4
        Me.Label36.Text = "使用用途"
        Me.Label36.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label35.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label35.Location = New System.Drawing.Point(15, 195)
        Me.Label35.Margin = New System.Windows.Forms.Padding(0)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(64, 26)
        Me.Label35.TabIndex = 3
        Me.Label35.Text = "契約分類"
        Me.Label35.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label34.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label34.Location = New System.Drawing.Point(245, 167)
        Me.Label34.Margin = New System.Windows.Forms.Padding(0)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(25, 25)
        Me.Label34.TabIndex = 2
        Me.Label34.Text = "~"
        Me.Label34.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label33.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label33.Location = New System.Drawing.Point(15, 167)
        Me.Label33.Margin = New System.Windows.Forms.Padding(0)
        Me.Label33.Name = "Label33"
        Me.Label33.Size = New System.Drawing.Size(64, 25)
        Me.Label33.TabIndex = 1
        Me.Label33.Text = "契約期間"
        Me.Label33.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label32.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label32.Location = New System.Drawing.Point(15, 139)
        Me.Label32.Margin = New System.Windows.Forms.Padding(0)
        Me.Label32.Name = "Label32"
        Me.Label32.Size = New System.Drawing.Size(50, 25)
        Me.Label32.TabIndex = 0
        Me.Label32.Text = "契約日"
        Me.Label32.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label31.BackColor = System.Drawing.Color.SeaGreen
        Me.Label31.ForeColor = System.Drawing.Color.White
        Me.Label31.Location = New System.Drawing.Point(2, 114)
        Me.Label31.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(590, 22)
        Me.Label31.TabIndex = 2
        Me.Label31.Text = "契約期間"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.dgvKys.AllowUserToResizeColumns = False
        Me.dgvKys.AllowUserToResizeRows = False
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKys.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle6
        Me.dgvKys.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKys.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.txtBase_kys_id, Me.btnBase_kys, Me.btnBase_kys_New, Me.txtBase_kys_mei, Me.txtBase_kys_kana, Me.txtBase_kubun, Me.chkBase_tenant_flg, Me.txtBase_renraku})
        Me.dgvKys.EnableHeadersVisualStyles = False
        Me.dgvKys.Location = New System.Drawing.Point(15, 26)
        Me.dgvKys.Margin = New System.Windows.Forms.Padding(2)
        Me.dgvKys.Name = "dgvKys"
        Me.dgvKys.RowHeadersWidth = 30
        Me.dgvKys.RowTemplate.Height = 29
        Me.dgvKys.ScrollBars = System.Windows.Forms.ScrollBars.Vertical
        Me.dgvKys.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKys.Size = New System.Drawing.Size(923, 86)
        Me.dgvKys.TabIndex = 13
        Me.dgvKys.TabStop = False
        Me.Label10.BackColor = System.Drawing.Color.SeaGreen
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label10.ForeColor = System.Drawing.Color.White
        Me.Label10.Location = New System.Drawing.Point(2, 2)
        Me.Label10.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(1130, 22)
        Me.Label10.TabIndex = 12
        Me.Label10.Text = "賃借人"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label52.BackColor = System.Drawing.Color.SeaGreen
        Me.Label52.ForeColor = System.Drawing.Color.White
        Me.Label52.Location = New System.Drawing.Point(602, 114)
        Me.Label52.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label52.Name = "Label52"
        Me.Label52.Size = New System.Drawing.Size(530, 22)
        Me.Label52.TabIndex = 26
        Me.Label52.Text = "契約状態"
        Me.Label52.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' tabDetail
        ' 
        Me.tabDetail.Controls.Add(Me.txtFurikae_start_month)
        Me.tabDetail.Controls.Add(Me.Label77)
        Me.tabDetail.Controls.Add(Me.Label61)
        Me.tabDetail.Controls.Add(Me.cmbMonthly_nyukin_kbn)
        Me.tabDetail.Controls.Add(Me.Label59)
        Me.tabDetail.Controls.Add(Me.lblKozameigi2)
        Me.tabDetail.Controls.Add(Me.Label60)
        Me.tabDetail.Controls.Add(Me.lblKozabangou2)
        Me.tabDetail.Controls.Add(Me.Label62)
        Me.tabDetail.Controls.Add(Me.lblKozashubetsu2)
        Me.tabDetail.Controls.Add(Me.Label64)
        Me.tabDetail.Controls.Add(Me.lblShien2)
        Me.tabDetail.Controls.Add(Me.Label66)
        Me.tabDetail.Controls.Add(Me.lblKinyu2)
        Me.tabDetail.Controls.Add(Me.Label68)
        Me.tabDetail.Controls.Add(Me.cmbNyukin_kouza2)
        Me.tabDetail.Controls.Add(Me.Label69)
        Me.tabDetail.Controls.Add(Me.Label70)
        Me.tabDetail.Controls.Add(Me.Label71)
        Me.tabDetail.Controls.Add(Me.lblKozameigi1)
        Me.tabDetail.Controls.Add(Me.Label19)
        Me.tabDetail.Controls.Add(Me.lblKozabangou1)
        Me.tabDetail.Controls.Add(Me.Label18)
        Me.tabDetail.Controls.Add(Me.lblKozashubetsu1)
        Me.tabDetail.Controls.Add(Me.Label17)
        Me.tabDetail.Controls.Add(Me.lblShien1)
        Me.tabDetail.Controls.Add(Me.Label16)
        Me.tabDetail.Controls.Add(Me.lblKinyu1)
        Me.tabDetail.Controls.Add(Me.Label14)
        Me.tabDetail.Controls.Add(Me.cmbNyukin_kouza1)
        Me.tabDetail.Controls.Add(Me.Label13)
        Me.tabDetail.Controls.Add(Me.Label12)
        Me.tabDetail.Controls.Add(Me.Label11)
        Me.tabDetail.Controls.Add(Me.grpRent_nyukin_kbn)
        Me.tabDetail.Controls.Add(Me.Label20)
        Me.tabDetail.Location = New System.Drawing.Point(4, 27)
        Me.tabDetail.Margin = New System.Windows.Forms.Padding(2)
        Me.tabDetail.Name = "tabDetail"
        Me.tabDetail.Padding = New System.Windows.Forms.Padding(2)
        Me.tabDetail.Size = New System.Drawing.Size(1154, 496)
        Me.tabDetail.TabIndex = 1
        Me.tabDetail.Text = "詳細情報"
        Me.tabDetail.UseVisualStyleBackColor = True
        ' 
        ' txtFurikae_start_month
        ' 
        Me.txtFurikae_start_month.CustomFormat = "yyyy/MM"
        Me.txtFurikae_start_month.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtFurikae_start_month.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtFurikae_start_month.Location = New System.Drawing.Point(667, 160)
        Me.txtFurikae_start_month.Name = "txtFurikae_start_month"
        Me.txtFurikae_start_month.Size = New System.Drawing.Size(133, 25)
        Me.txtFurikae_start_month.TabIndex = 6
        Me.txtFurikae_start_month.Value = New Date(2022, 7, 13, 18, 10, 9, 677)
        ' 
        ' Label77
        ' 
        Me.Label77.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label77.Location = New System.Drawing.Point(551, 158)
        Me.Label77.Margin = New System.Windows.Forms.Padding(0)
        Me.Label77.Name = "Label77"
        Me.Label77.Size = New System.Drawing.Size(78, 27)
        Me.Label77.TabIndex = 6
        Me.Label77.Text = "口座振替"
        Me.Label77.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label61
        ' 
        Me.Label61.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label61.Location = New System.Drawing.Point(539, 98)
        Me.Label61.Margin = New System.Windows.Forms.Padding(0)
        Me.Label61.Name = "Label61"
        Me.Label61.Size = New System.Drawing.Size(64, 24)
        Me.Label61.TabIndex = 76
        Me.Label61.Text = "入金方法"
        Me.Label61.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' cmbMonthly_nyukin_kbn
        ' 
        Me.cmbMonthly_nyukin_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMonthly_nyukin_kbn.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbMonthly_nyukin_kbn.FormattingEnabled = True
        Me.cmbMonthly_nyukin_kbn.Location = New System.Drawing.Point(667, 129)
        Me.cmbMonthly_nyukin_kbn.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbMonthly_nyukin_kbn.Name = "cmbMonthly_nyukin_kbn"
        Me.cmbMonthly_nyukin_kbn.Size = New System.Drawing.Size(133, 26)
        Me.cmbMonthly_nyukin_kbn.TabIndex = 5
        ' 
        ' Label59
        ' 
        Me.Label59.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label59.Location = New System.Drawing.Point(551, 129)
        Me.Label59.Margin = New System.Windows.Forms.Padding(0)
        Me.Label59.Name = "Label59"
        Me.Label59.Size = New System.Drawing.Size(109, 27)
        Me.Label59.TabIndex = 5
        Me.Label59.Text = "毎月分入金区分"
        Me.Label59.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lblKozameigi2
        ' 
        Me.lblKozameigi2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozameigi2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozameigi2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozameigi2.Location = New System.Drawing.Point(149, 426)
        Me.lblKozameigi2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozameigi2.Name = "lblKozameigi2"
        Me.lblKozameigi2.Size = New System.Drawing.Size(300, 20)
        Me.lblKozameigi2.TabIndex = 72
        Me.lblKozameigi2.Text = "テスト口座１２３４５"
        Me.lblKozameigi2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label60
        ' 
        Me.Label60.BackColor = System.Drawing.Color.LightCyan
        Me.Label60.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label60.Location = New System.Drawing.Point(44, 426)
        Me.Label60.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(56, 20)
        Me.Label60.TabIndex = 71
        Me.Label60.Text = "口座名義"
        Me.Label60.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lblKozabangou2
        ' 
        Me.lblKozabangou2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozabangou2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozabangou2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozabangou2.Location = New System.Drawing.Point(149, 404)
        Me.lblKozabangou2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozabangou2.Name = "lblKozabangou2"
        Me.lblKozabangou2.Size = New System.Drawing.Size(300, 20)
        Me.lblKozabangou2.TabIndex = 70
        Me.lblKozabangou2.Text = "1234567"
        Me.lblKozabangou2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label62
        ' 
        Me.Label62.BackColor = System.Drawing.Color.LightCyan
        Me.Label62.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label62.Location = New System.Drawing.Point(44, 404)
        Me.Label62.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label62.Name = "Label62"
        Me.Label62.Size = New System.Drawing.Size(56, 20)
        Me.Label62.TabIndex = 69
        Me.Label62.Text = "口座番号"
        Me.Label62.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lblKozashubetsu2
        ' 
        Me.lblKozashubetsu2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKozashubetsu2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKozashubetsu2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKozashubetsu2.Location = New System.Drawing.Point(149, 382)
        Me.lblKozashubetsu2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKozashubetsu2.Name = "lblKozashubetsu2"
        Me.lblKozashubetsu2.Size = New System.Drawing.Size(300, 20)
        Me.lblKozashubetsu2.TabIndex = 68
        Me.lblKozashubetsu2.Text = "普通口座"
        Me.lblKozashubetsu2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label64
        ' 
        Me.Label64.BackColor = System.Drawing.Color.LightCyan
        Me.Label64.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label64.Location = New System.Drawing.Point(44, 382)
        Me.Label64.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(56, 20)
        Me.Label64.TabIndex = 67
        Me.Label64.Text = "口座種別"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lblShien2
        ' 
        Me.lblShien2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblShien2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblShien2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblShien2.Location = New System.Drawing.Point(149, 360)
        Me.lblShien2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblShien2.Name = "lblShien2"
        Me.lblShien2.Size = New System.Drawing.Size(300, 20)
        Me.lblShien2.TabIndex = 66
        Me.lblShien2.Text = "大名"
        Me.lblShien2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label66
        ' 
        Me.Label66.BackColor = System.Drawing.Color.LightCyan
        Me.Label66.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label66.Location = New System.Drawing.Point(44, 360)
        Me.Label66.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(32, 20)
        Me.Label66.TabIndex = 65
        Me.Label66.Text = "支店"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' lblKinyu2
        ' 
        Me.lblKinyu2.BackColor = System.Drawing.Color.Gainsboro
        Me.lblKinyu2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKinyu2.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblKinyu2.Location = New System.Drawing.Point(149, 338)
        Me.lblKinyu2.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.lblKinyu2.Name = "lblKinyu2"
        Me.lblKinyu2.Size = New System.Drawing.Size(300, 20)
        Me.lblKinyu2.TabIndex = 64
        Me.lblKinyu2.Text = "西日本シティ銀行"
        Me.lblKinyu2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' Label68
        ' 
        Me.Label68.BackColor = System.Drawing.Color.LightCyan
        Me.Label68.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label68.Location = New System.Drawing.Point(44, 338)
        Me.Label68.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.Label68.Name = "Label68"
        Me.Label68.Size = New System.Drawing.Size(56, 20)
        Me.Label68.TabIndex = 63
        Me.Label68.Text = "金融機関"
        Me.Label68.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        ' 
        ' cmbNyukin_kouza2
        ' 
        Me.cmbNyukin_kouza2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    End Sub
End Class
