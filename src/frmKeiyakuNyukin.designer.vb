<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmKeiyakuNyukin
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
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnCsv = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.txtKysId = New System.Windows.Forms.TextBox()
        Me.btnKeiyakusha = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblKysMei = New System.Windows.Forms.Label()
        Me.txtSeikyusaki = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnSeikyusaki = New System.Windows.Forms.Button()
        Me.lblSeikyusaki = New System.Windows.Forms.Label()
        Me.txtSeikyutsuki_From = New REMS.NullableDateTimePicker2()
        Me.txtSeikyutsuki_To = New REMS.NullableDateTimePicker2()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cmbNyukin_Flag = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.btnZensentaku = New System.Windows.Forms.Button()
        Me.btnKaizyo = New System.Windows.Forms.Button()
        Me.dgvMinyukin = New System.Windows.Forms.DataGridView()
        Me.btnIkkatsu = New System.Windows.Forms.Button()
        Me.btnSeikyu = New System.Windows.Forms.Button()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtNyukin = New REMS.NullableDateTimePicker2()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.cmbNyukin_KBN = New System.Windows.Forms.ComboBox()
        Me.lblRow = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.lblHOSHO_GYS_MEI = New System.Windows.Forms.Label()
        Me.btnHOSHO_GYS_ID = New System.Windows.Forms.Button()
        Me.txtHOSHO_GYS_ID = New System.Windows.Forms.TextBox()
        Me.lblFURIKAE_INFO_MEI = New System.Windows.Forms.Label()
        Me.btnFURIKAE_INFO_ID = New System.Windows.Forms.Button()
        Me.txtFURIKAE_INFO_ID = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbMONTHLY_NYUKIN_KBN = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtSeikyubi_To = New REMS.NullableDateTimePicker2()
        Me.txtSeikyubi_From = New REMS.NullableDateTimePicker2()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblRowCount = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblNyukin_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblSeikyu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblMishu_Gaku_Gokei = New System.Windows.Forms.Label()
        Me.colChk = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.colBukkenmei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHeyabangou = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakushamei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyusakimei = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyutsuki = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyubi = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyugaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNyukingaku = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMishukin = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSeikyuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKeiyakuID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colHOSHO_GYS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colFURIKAE_INFO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colMONTHLY_NYUKIN_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvMinyukin, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCsv
        '
        Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnCsv.Location = New System.Drawing.Point(1025, 12)
        Me.btnCsv.Name = "btnCsv"
        Me.btnCsv.Size = New System.Drawing.Size(105, 35)
        Me.btnCsv.TabIndex = 16
        Me.btnCsv.Text = "CSV"
        Me.btnCsv.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnCsv.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClear.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnClear.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnClear.Location = New System.Drawing.Point(903, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 15
        Me.btnClear.Text = "クリア"
        Me.btnClear.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.btnSearch.Location = New System.Drawing.Point(781, 12)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 14
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1147, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 17
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'txtKysId
        '
        Me.txtKysId.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKysId.Location = New System.Drawing.Point(156, 64)
        Me.txtKysId.MaxLength = 9
        Me.txtKysId.Name = "txtKysId"
        Me.txtKysId.Size = New System.Drawing.Size(100, 27)
        Me.txtKysId.TabIndex = 0
        Me.txtKysId.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKeiyakusha
        '
        Me.btnKeiyakusha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakusha.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakusha.Location = New System.Drawing.Point(262, 64)
        Me.btnKeiyakusha.Name = "btnKeiyakusha"
        Me.btnKeiyakusha.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakusha.TabIndex = 1
        Me.btnKeiyakusha.Text = "🔍"
        Me.btnKeiyakusha.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKeiyakusha.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "契約者"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKysMei
        '
        Me.lblKysMei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKysMei.Location = New System.Drawing.Point(295, 64)
        Me.lblKysMei.Name = "lblKysMei"
        Me.lblKysMei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKysMei.Size = New System.Drawing.Size(320, 27)
        Me.lblKysMei.TabIndex = 1
        Me.lblKysMei.Text = "契約者名"
        Me.lblKysMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyusaki
        '
        Me.txtSeikyusaki.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeikyusaki.Location = New System.Drawing.Point(766, 64)
        Me.txtSeikyusaki.MaxLength = 9
        Me.txtSeikyusaki.Name = "txtSeikyusaki"
        Me.txtSeikyusaki.Size = New System.Drawing.Size(100, 27)
        Me.txtSeikyusaki.TabIndex = 2
        Me.txtSeikyusaki.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(635, 64)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(48, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "請求先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSeikyusaki
        '
        Me.btnSeikyusaki.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSeikyusaki.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyusaki.Location = New System.Drawing.Point(872, 64)
        Me.btnSeikyusaki.Name = "btnSeikyusaki"
        Me.btnSeikyusaki.Size = New System.Drawing.Size(27, 27)
        Me.btnSeikyusaki.TabIndex = 3
        Me.btnSeikyusaki.Text = "🔍"
        Me.btnSeikyusaki.UseVisualStyleBackColor = True
        '
        'lblSeikyusaki
        '
        Me.lblSeikyusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki.Location = New System.Drawing.Point(905, 64)
        Me.lblSeikyusaki.Name = "lblSeikyusaki"
        Me.lblSeikyusaki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki.Size = New System.Drawing.Size(320, 27)
        Me.lblSeikyusaki.TabIndex = 3
        Me.lblSeikyusaki.Text = "請求者名"
        Me.lblSeikyusaki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyutsuki_From
        '
        Me.txtSeikyutsuki_From.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki_From.Location = New System.Drawing.Point(156, 97)
        Me.txtSeikyutsuki_From.Name = "txtSeikyutsuki_From"
        Me.txtSeikyutsuki_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki_From.TabIndex = 4
        Me.txtSeikyutsuki_From.Value = Nothing
        '
        'txtSeikyutsuki_To
        '
        Me.txtSeikyutsuki_To.CustomFormat = "yyyy/MM"
        Me.txtSeikyutsuki_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyutsuki_To.Location = New System.Drawing.Point(328, 97)
        Me.txtSeikyutsuki_To.Name = "txtSeikyutsuki_To"
        Me.txtSeikyutsuki_To.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyutsuki_To.TabIndex = 5
        Me.txtSeikyutsuki_To.Value = Nothing
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 27)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "家賃月"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(295, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cmbNyukin_Flag
        '
        Me.cmbNyukin_Flag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_Flag.FormattingEnabled = True
        Me.cmbNyukin_Flag.Location = New System.Drawing.Point(156, 130)
        Me.cmbNyukin_Flag.Name = "cmbNyukin_Flag"
        Me.cmbNyukin_Flag.Size = New System.Drawing.Size(133, 28)
        Me.cmbNyukin_Flag.TabIndex = 8
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 130)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(74, 28)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "入金フラグ"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnZensentaku
        '
        Me.btnZensentaku.Location = New System.Drawing.Point(25, 210)
        Me.btnZensentaku.Name = "btnZensentaku"
        Me.btnZensentaku.Size = New System.Drawing.Size(90, 30)
        Me.btnZensentaku.TabIndex = 100
        Me.btnZensentaku.TabStop = False
        Me.btnZensentaku.Text = "全選択"
        Me.btnZensentaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnZensentaku.UseVisualStyleBackColor = True
        '
        'btnKaizyo
        '
        Me.btnKaizyo.Location = New System.Drawing.Point(121, 210)
        Me.btnKaizyo.Name = "btnKaizyo"
        Me.btnKaizyo.Size = New System.Drawing.Size(90, 30)
        Me.btnKaizyo.TabIndex = 100
        Me.btnKaizyo.TabStop = False
        Me.btnKaizyo.Text = "全解除"
        Me.btnKaizyo.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKaizyo.UseVisualStyleBackColor = True
        '
        'dgvMinyukin
        '
        Me.dgvMinyukin.AllowUserToAddRows = False
        Me.dgvMinyukin.AllowUserToDeleteRows = False
        Me.dgvMinyukin.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvMinyukin.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvMinyukin.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.Single
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle7.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle7.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle7.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle7.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle7.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvMinyukin.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle7
        Me.dgvMinyukin.ColumnHeadersHeight = 29
        Me.dgvMinyukin.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvMinyukin.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colChk, Me.colBukkenmei, Me.colHeyabangou, Me.colKeiyakushamei, Me.colSeikyusakimei, Me.colSeikyutsuki, Me.colSeikyubi, Me.colSeikyugaku, Me.colNyukingaku, Me.colMishukin, Me.colSeikyuID, Me.colKeiyakuID, Me.colHOSHO_GYS_ID, Me.colFURIKAE_INFO_ID, Me.colMONTHLY_NYUKIN_KBN, Me.colSEIKYUSAKI_ID})
        Me.dgvMinyukin.EnableHeadersVisualStyles = False
        Me.dgvMinyukin.Location = New System.Drawing.Point(25, 246)
        Me.dgvMinyukin.Name = "dgvMinyukin"
        Me.dgvMinyukin.RowHeadersVisible = False
        Me.dgvMinyukin.RowHeadersWidth = 51
        Me.dgvMinyukin.RowTemplate.Height = 25
        Me.dgvMinyukin.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvMinyukin.Size = New System.Drawing.Size(1220, 328)
        Me.dgvMinyukin.TabIndex = 117
        Me.dgvMinyukin.TabStop = False
        '
        'btnIkkatsu
        '
        Me.btnIkkatsu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnIkkatsu.BackColor = System.Drawing.Color.Crimson
        Me.btnIkkatsu.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnIkkatsu.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnIkkatsu.Location = New System.Drawing.Point(55, 590)
        Me.btnIkkatsu.Name = "btnIkkatsu"
        Me.btnIkkatsu.Size = New System.Drawing.Size(105, 35)
        Me.btnIkkatsu.TabIndex = 20
        Me.btnIkkatsu.Text = "一括消込"
        Me.btnIkkatsu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnIkkatsu.UseVisualStyleBackColor = False
        '
        'btnSeikyu
        '
        Me.btnSeikyu.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.btnSeikyu.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnSeikyu.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyu.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSeikyu.Location = New System.Drawing.Point(55, 630)
        Me.btnSeikyu.Name = "btnSeikyu"
        Me.btnSeikyu.Size = New System.Drawing.Size(105, 35)
        Me.btnSeikyu.TabIndex = 21
        Me.btnSeikyu.Text = "請求詳細"
        Me.btnSeikyu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSeikyu.UseVisualStyleBackColor = False
        '
        'Label8
        '
        Me.Label8.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label8.Location = New System.Drawing.Point(191, 594)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(48, 27)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "入金日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukin
        '
        Me.txtNyukin.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.txtNyukin.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukin.Location = New System.Drawing.Point(251, 594)
        Me.txtNyukin.Name = "txtNyukin"
        Me.txtNyukin.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukin.TabIndex = 18
        Me.txtNyukin.Value = Nothing
        '
        'Label9
        '
        Me.Label9.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label9.Location = New System.Drawing.Point(444, 593)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 28)
        Me.Label9.TabIndex = 19
        Me.Label9.Text = "入金区分"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNyukin_KBN
        '
        Me.cmbNyukin_KBN.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.cmbNyukin_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_KBN.FormattingEnabled = True
        Me.cmbNyukin_KBN.Location = New System.Drawing.Point(528, 593)
        Me.cmbNyukin_KBN.Name = "cmbNyukin_KBN"
        Me.cmbNyukin_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbNyukin_KBN.TabIndex = 19
        '
        'lblRow
        '
        Me.lblRow.AutoSize = True
        Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRow.Location = New System.Drawing.Point(156, 18)
        Me.lblRow.Name = "lblRow"
        Me.lblRow.Size = New System.Drawing.Size(37, 22)
        Me.lblRow.TabIndex = 118
        Me.lblRow.Text = "行数"
        Me.lblRow.Visible = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(635, 130)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(61, 27)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "保証会社"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 27)
        Me.Label4.TabIndex = 11
        Me.Label4.Text = "口座振替"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblHOSHO_GYS_MEI
        '
        Me.lblHOSHO_GYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHOSHO_GYS_MEI.Location = New System.Drawing.Point(905, 130)
        Me.lblHOSHO_GYS_MEI.Name = "lblHOSHO_GYS_MEI"
        Me.lblHOSHO_GYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblHOSHO_GYS_MEI.Size = New System.Drawing.Size(320, 27)
        Me.lblHOSHO_GYS_MEI.TabIndex = 10
        Me.lblHOSHO_GYS_MEI.Text = "保証会社"
        Me.lblHOSHO_GYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnHOSHO_GYS_ID
        '
        Me.btnHOSHO_GYS_ID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnHOSHO_GYS_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnHOSHO_GYS_ID.Location = New System.Drawing.Point(872, 130)
        Me.btnHOSHO_GYS_ID.Name = "btnHOSHO_GYS_ID"
        Me.btnHOSHO_GYS_ID.Size = New System.Drawing.Size(27, 27)
        Me.btnHOSHO_GYS_ID.TabIndex = 10
        Me.btnHOSHO_GYS_ID.Text = "🔍"
        Me.btnHOSHO_GYS_ID.UseVisualStyleBackColor = True
        '
        'txtHOSHO_GYS_ID
        '
        Me.txtHOSHO_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHOSHO_GYS_ID.Location = New System.Drawing.Point(766, 130)
        Me.txtHOSHO_GYS_ID.MaxLength = 9
        Me.txtHOSHO_GYS_ID.Name = "txtHOSHO_GYS_ID"
        Me.txtHOSHO_GYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtHOSHO_GYS_ID.TabIndex = 9
        Me.txtHOSHO_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'lblFURIKAE_INFO_MEI
        '
        Me.lblFURIKAE_INFO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFURIKAE_INFO_MEI.Location = New System.Drawing.Point(295, 164)
        Me.lblFURIKAE_INFO_MEI.Name = "lblFURIKAE_INFO_MEI"
        Me.lblFURIKAE_INFO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblFURIKAE_INFO_MEI.Size = New System.Drawing.Size(320, 27)
        Me.lblFURIKAE_INFO_MEI.TabIndex = 12
        Me.lblFURIKAE_INFO_MEI.Text = "口座振替"
        Me.lblFURIKAE_INFO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnFURIKAE_INFO_ID
        '
        Me.btnFURIKAE_INFO_ID.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnFURIKAE_INFO_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnFURIKAE_INFO_ID.Location = New System.Drawing.Point(262, 164)
        Me.btnFURIKAE_INFO_ID.Name = "btnFURIKAE_INFO_ID"
        Me.btnFURIKAE_INFO_ID.Size = New System.Drawing.Size(27, 27)
        Me.btnFURIKAE_INFO_ID.TabIndex = 12
        Me.btnFURIKAE_INFO_ID.Text = "🔍"
        Me.btnFURIKAE_INFO_ID.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnFURIKAE_INFO_ID.UseVisualStyleBackColor = True
        '
        'txtFURIKAE_INFO_ID
        '
        Me.txtFURIKAE_INFO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFURIKAE_INFO_ID.Location = New System.Drawing.Point(156, 164)
        Me.txtFURIKAE_INFO_ID.MaxLength = 9
        Me.txtFURIKAE_INFO_ID.Name = "txtFURIKAE_INFO_ID"
        Me.txtFURIKAE_INFO_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtFURIKAE_INFO_ID.TabIndex = 11
        Me.txtFURIKAE_INFO_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(635, 163)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 28)
        Me.Label10.TabIndex = 13
        Me.Label10.Text = "毎月分入金区分"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbMONTHLY_NYUKIN_KBN
        '
        Me.cmbMONTHLY_NYUKIN_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbMONTHLY_NYUKIN_KBN.FormattingEnabled = True
        Me.cmbMONTHLY_NYUKIN_KBN.Location = New System.Drawing.Point(766, 163)
        Me.cmbMONTHLY_NYUKIN_KBN.Name = "cmbMONTHLY_NYUKIN_KBN"
        Me.cmbMONTHLY_NYUKIN_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbMONTHLY_NYUKIN_KBN.TabIndex = 13
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(905, 97)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(27, 27)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "～"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(635, 97)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(61, 27)
        Me.Label12.TabIndex = 6
        Me.Label12.Text = "請求締日"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyubi_To
        '
        Me.txtSeikyubi_To.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyubi_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyubi_To.Location = New System.Drawing.Point(938, 97)
        Me.txtSeikyubi_To.Name = "txtSeikyubi_To"
        Me.txtSeikyubi_To.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyubi_To.TabIndex = 7
        Me.txtSeikyubi_To.Value = Nothing
        '
        'txtSeikyubi_From
        '
        Me.txtSeikyubi_From.CustomFormat = "yyyy/MM/dd"
        Me.txtSeikyubi_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSeikyubi_From.Location = New System.Drawing.Point(766, 97)
        Me.txtSeikyubi_From.Name = "txtSeikyubi_From"
        Me.txtSeikyubi_From.Size = New System.Drawing.Size(133, 27)
        Me.txtSeikyubi_From.TabIndex = 6
        Me.txtSeikyubi_From.Value = Nothing
        '
        'Label15
        '
        Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(997, 633)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 20)
        Me.Label15.TabIndex = 157
        Me.Label15.Text = "件数"
        '
        'lblRowCount
        '
        Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRowCount.Location = New System.Drawing.Point(1077, 630)
        Me.lblRowCount.Name = "lblRowCount"
        Me.lblRowCount.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRowCount.Size = New System.Drawing.Size(80, 27)
        Me.lblRowCount.TabIndex = 156
        Me.lblRowCount.Text = "10,000"
        Me.lblRowCount.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label14
        '
        Me.Label14.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(997, 597)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(74, 20)
        Me.Label14.TabIndex = 155
        Me.Label14.Text = "入金額合計"
        '
        'lblNyukin_Gaku_Gokei
        '
        Me.lblNyukin_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblNyukin_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyukin_Gaku_Gokei.Location = New System.Drawing.Point(1077, 594)
        Me.lblNyukin_Gaku_Gokei.Name = "lblNyukin_Gaku_Gokei"
        Me.lblNyukin_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblNyukin_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblNyukin_Gaku_Gokei.TabIndex = 154
        Me.lblNyukin_Gaku_Gokei.Text = "10,000"
        Me.lblNyukin_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label13
        '
        Me.Label13.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(766, 597)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(74, 20)
        Me.Label13.TabIndex = 153
        Me.Label13.Text = "請求額合計"
        '
        'lblSeikyu_Gaku_Gokei
        '
        Me.lblSeikyu_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblSeikyu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_Gaku_Gokei.Location = New System.Drawing.Point(846, 594)
        Me.lblSeikyu_Gaku_Gokei.Name = "lblSeikyu_Gaku_Gokei"
        Me.lblSeikyu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblSeikyu_Gaku_Gokei.TabIndex = 152
        Me.lblSeikyu_Gaku_Gokei.Text = "10,000,000,000"
        Me.lblSeikyu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label16
        '
        Me.Label16.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.Label16.AutoSize = True
        Me.Label16.Location = New System.Drawing.Point(766, 633)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 20)
        Me.Label16.TabIndex = 159
        Me.Label16.Text = "未収金合計"
        '
        'lblMishu_Gaku_Gokei
        '
        Me.lblMishu_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMishu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMishu_Gaku_Gokei.Location = New System.Drawing.Point(846, 630)
        Me.lblMishu_Gaku_Gokei.Name = "lblMishu_Gaku_Gokei"
        Me.lblMishu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblMishu_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
        Me.lblMishu_Gaku_Gokei.TabIndex = 158
        Me.lblMishu_Gaku_Gokei.Text = "10,000"
        Me.lblMishu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'colChk
        '
        Me.colChk.DataPropertyName = "CHK"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.colChk.DefaultCellStyle = DataGridViewCellStyle8
        Me.colChk.HeaderText = "#"
        Me.colChk.MinimumWidth = 6
        Me.colChk.Name = "colChk"
        Me.colChk.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.colChk.Width = 40
        '
        'colBukkenmei
        '
        Me.colBukkenmei.DataPropertyName = "BUKKEN_MEI"
        Me.colBukkenmei.HeaderText = "物件名"
        Me.colBukkenmei.MinimumWidth = 6
        Me.colBukkenmei.Name = "colBukkenmei"
        Me.colBukkenmei.ReadOnly = True
        Me.colBukkenmei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colBukkenmei.Width = 150
        '
        'colHeyabangou
        '
        Me.colHeyabangou.DataPropertyName = "ROOM_NO"
        Me.colHeyabangou.HeaderText = "部屋番号"
        Me.colHeyabangou.MinimumWidth = 6
        Me.colHeyabangou.Name = "colHeyabangou"
        Me.colHeyabangou.ReadOnly = True
        Me.colHeyabangou.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colHeyabangou.Width = 80
        '
        'colKeiyakushamei
        '
        Me.colKeiyakushamei.DataPropertyName = "KYS_MEI"
        Me.colKeiyakushamei.HeaderText = "契約者"
        Me.colKeiyakushamei.MinimumWidth = 6
        Me.colKeiyakushamei.Name = "colKeiyakushamei"
        Me.colKeiyakushamei.ReadOnly = True
        Me.colKeiyakushamei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKeiyakushamei.Width = 130
        '
        'colSeikyusakimei
        '
        Me.colSeikyusakimei.DataPropertyName = "SKY_MEI"
        Me.colSeikyusakimei.HeaderText = "請求先"
        Me.colSeikyusakimei.MinimumWidth = 6
        Me.colSeikyusakimei.Name = "colSeikyusakimei"
        Me.colSeikyusakimei.ReadOnly = True
        Me.colSeikyusakimei.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyusakimei.Width = 130
        '
        'colSeikyutsuki
        '
        Me.colSeikyutsuki.DataPropertyName = "SEIKYU_MONTH"
        Me.colSeikyutsuki.HeaderText = "家賃月"
        Me.colSeikyutsuki.MinimumWidth = 6
        Me.colSeikyutsuki.Name = "colSeikyutsuki"
        Me.colSeikyutsuki.ReadOnly = True
        Me.colSeikyutsuki.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyutsuki.Width = 80
        '
        'colSeikyubi
        '
        Me.colSeikyubi.DataPropertyName = "SEIKYU_DATE"
        Me.colSeikyubi.HeaderText = "請求締日"
        Me.colSeikyubi.MinimumWidth = 6
        Me.colSeikyubi.Name = "colSeikyubi"
        Me.colSeikyubi.ReadOnly = True
        Me.colSeikyubi.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSeikyugaku
        '
        Me.colSeikyugaku.DataPropertyName = "SEIKYU_GAKU_TOTAL"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        DataGridViewCellStyle9.NullValue = Nothing
        Me.colSeikyugaku.DefaultCellStyle = DataGridViewCellStyle9
        Me.colSeikyugaku.HeaderText = "請求合計額"
        Me.colSeikyugaku.MinimumWidth = 6
        Me.colSeikyugaku.Name = "colSeikyugaku"
        Me.colSeikyugaku.ReadOnly = True
        Me.colSeikyugaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyugaku.Width = 110
        '
        'colNyukingaku
        '
        Me.colNyukingaku.DataPropertyName = "NYUKIN_GAKU_TOTAL"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colNyukingaku.DefaultCellStyle = DataGridViewCellStyle10
        Me.colNyukingaku.HeaderText = "入金合計額"
        Me.colNyukingaku.MinimumWidth = 6
        Me.colNyukingaku.Name = "colNyukingaku"
        Me.colNyukingaku.ReadOnly = True
        Me.colNyukingaku.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNyukingaku.Width = 110
        '
        'colMishukin
        '
        Me.colMishukin.DataPropertyName = "MISHU"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colMishukin.DefaultCellStyle = DataGridViewCellStyle11
        Me.colMishukin.HeaderText = "未収金"
        Me.colMishukin.MinimumWidth = 6
        Me.colMishukin.Name = "colMishukin"
        Me.colMishukin.ReadOnly = True
        Me.colMishukin.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colSeikyuID
        '
        Me.colSeikyuID.DataPropertyName = "SEIKYU_ID"
        Me.colSeikyuID.HeaderText = "請求ID"
        Me.colSeikyuID.MinimumWidth = 6
        Me.colSeikyuID.Name = "colSeikyuID"
        Me.colSeikyuID.ReadOnly = True
        Me.colSeikyuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSeikyuID.Visible = False
        Me.colSeikyuID.Width = 125
        '
        'colKeiyakuID
        '
        Me.colKeiyakuID.DataPropertyName = "KEIYAKU_ID"
        Me.colKeiyakuID.HeaderText = "契約ID"
        Me.colKeiyakuID.MinimumWidth = 6
        Me.colKeiyakuID.Name = "colKeiyakuID"
        Me.colKeiyakuID.ReadOnly = True
        Me.colKeiyakuID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKeiyakuID.Visible = False
        Me.colKeiyakuID.Width = 126
        '
        'colHOSHO_GYS_ID
        '
        Me.colHOSHO_GYS_ID.DataPropertyName = "HOSHO_GYS_MEI"
        Me.colHOSHO_GYS_ID.HeaderText = "保証会社"
        Me.colHOSHO_GYS_ID.Name = "colHOSHO_GYS_ID"
        Me.colHOSHO_GYS_ID.ReadOnly = True
        Me.colHOSHO_GYS_ID.Width = 120
        '
        'colFURIKAE_INFO_ID
        '
        Me.colFURIKAE_INFO_ID.DataPropertyName = "FURIKAE_INFO_MEI"
        Me.colFURIKAE_INFO_ID.HeaderText = "口座振替"
        Me.colFURIKAE_INFO_ID.Name = "colFURIKAE_INFO_ID"
        Me.colFURIKAE_INFO_ID.ReadOnly = True
        Me.colFURIKAE_INFO_ID.Width = 120
        '
        'colMONTHLY_NYUKIN_KBN
        '
        Me.colMONTHLY_NYUKIN_KBN.DataPropertyName = "MONTHLY_NYUKIN_KBN"
        Me.colMONTHLY_NYUKIN_KBN.HeaderText = "毎月分入金区分"
        Me.colMONTHLY_NYUKIN_KBN.Name = "colMONTHLY_NYUKIN_KBN"
        Me.colMONTHLY_NYUKIN_KBN.ReadOnly = True
        Me.colMONTHLY_NYUKIN_KBN.Width = 110
        '
        'colSEIKYUSAKI_ID
        '
        Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.HeaderText = "請求先ID"
        Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
        Me.colSEIKYUSAKI_ID.Visible = False
        '
        'frmKeiyakuNyukin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 676)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.lblMishu_Gaku_Gokei)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblRowCount)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.lblNyukin_Gaku_Gokei)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblSeikyu_Gaku_Gokei)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtSeikyubi_To)
        Me.Controls.Add(Me.txtSeikyubi_From)
        Me.Controls.Add(Me.cmbMONTHLY_NYUKIN_KBN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblFURIKAE_INFO_MEI)
        Me.Controls.Add(Me.btnFURIKAE_INFO_ID)
        Me.Controls.Add(Me.txtFURIKAE_INFO_ID)
        Me.Controls.Add(Me.lblHOSHO_GYS_MEI)
        Me.Controls.Add(Me.btnHOSHO_GYS_ID)
        Me.Controls.Add(Me.txtHOSHO_GYS_ID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblRow)
        Me.Controls.Add(Me.cmbNyukin_KBN)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtNyukin)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.btnSeikyu)
        Me.Controls.Add(Me.btnIkkatsu)
        Me.Controls.Add(Me.dgvMinyukin)
        Me.Controls.Add(Me.btnKaizyo)
        Me.Controls.Add(Me.btnZensentaku)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.cmbNyukin_Flag)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSeikyutsuki_To)
        Me.Controls.Add(Me.txtSeikyutsuki_From)
        Me.Controls.Add(Me.lblSeikyusaki)
        Me.Controls.Add(Me.btnSeikyusaki)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtSeikyusaki)
        Me.Controls.Add(Me.lblKysMei)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnKeiyakusha)
        Me.Controls.Add(Me.txtKysId)
        Me.Controls.Add(Me.btnCsv)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmKeiyakuNyukin"
        Me.Text = "契約者別入金一覧"
        CType(Me.dgvMinyukin, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnCsv As Button
    Friend WithEvents btnClear As Button
    Friend WithEvents btnSearch As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtKeiyakusha As TextBox
    Friend WithEvents btnKeiyakusha As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblKeiyakusha As Label
    Friend WithEvents txtSeikyusaki As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSeikyusaki As Button
    Friend WithEvents lblSeikyusaki As Label
    Friend WithEvents txtSeikyutsuki_From As NullableDateTimePicker2
    Friend WithEvents txtSeikyutsuki_To As NullableDateTimePicker2
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbNyukin_Flag As ComboBox
    Friend WithEvents Label7 As Label
    Friend WithEvents btnZensentaku As Button
    Friend WithEvents btnKaizyo As Button
    Friend WithEvents dgvMinyukin As DataGridView
    Friend WithEvents btnIkkatsu As Button
    Friend WithEvents btnSeikyu As Button
    Friend WithEvents Label8 As Label
    Friend WithEvents txtNyukin As NullableDateTimePicker2
    Friend WithEvents Label9 As Label
    Friend WithEvents cmbNyukin_KBN As ComboBox
    Friend WithEvents Column1 As DataGridViewCheckBoxColumn
    Friend WithEvents txtKysId As TextBox
    Friend WithEvents lblKysMei As Label
    Friend WithEvents lblRow As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblHOSHO_GYS_MEI As Label
    Friend WithEvents btnHOSHO_GYS_ID As Button
    Friend WithEvents txtHOSHO_GYS_ID As TextBox
    Friend WithEvents lblFURIKAE_INFO_MEI As Label
    Friend WithEvents btnFURIKAE_INFO_ID As Button
    Friend WithEvents txtFURIKAE_INFO_ID As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents cmbMONTHLY_NYUKIN_KBN As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtSeikyubi_To As NullableDateTimePicker2
    Friend WithEvents txtSeikyubi_From As NullableDateTimePicker2
    Friend WithEvents Label15 As Label
    Friend WithEvents lblRowCount As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblNyukin_Gaku_Gokei As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents lblSeikyu_Gaku_Gokei As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents lblMishu_Gaku_Gokei As Label
    Friend WithEvents colChk As DataGridViewCheckBoxColumn
    Friend WithEvents colBukkenmei As DataGridViewTextBoxColumn
    Friend WithEvents colHeyabangou As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakushamei As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyusakimei As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyutsuki As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyubi As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents colNyukingaku As DataGridViewTextBoxColumn
    Friend WithEvents colMishukin As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuID As DataGridViewTextBoxColumn
    Friend WithEvents colKeiyakuID As DataGridViewTextBoxColumn
    Friend WithEvents colHOSHO_GYS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colFURIKAE_INFO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colMONTHLY_NYUKIN_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
End Class
