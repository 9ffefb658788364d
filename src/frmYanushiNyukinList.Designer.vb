<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYanushiNyukinList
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
  'コード エディターを使って変更しないで下さい。
  <System.Diagnostics.DebuggerStepThrough()> _
  Private Sub InitializeComponent()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.btnCsv = New System.Windows.Forms.Button()
    Me.btnClear = New System.Windows.Forms.Button()
    Me.btnSearch = New System.Windows.Forms.Button()
    Me.btnEnd = New System.Windows.Forms.Button()
    Me.gbSeikyu = New System.Windows.Forms.GroupBox()
    Me.rbGyosya = New System.Windows.Forms.RadioButton()
    Me.rbYanushi = New System.Windows.Forms.RadioButton()
    Me.rbAll = New System.Windows.Forms.RadioButton()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.txtSeikyusaki_id = New System.Windows.Forms.TextBox()
    Me.btnSeikyusaki = New System.Windows.Forms.Button()
    Me.lblSeikyusaki = New System.Windows.Forms.Label()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.txtBukken_no = New System.Windows.Forms.TextBox()
    Me.btnBukken = New System.Windows.Forms.Button()
    Me.lblBukken_mei = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.txtRoom_no = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.btnKeiyaku = New System.Windows.Forms.Button()
    Me.btnDel = New System.Windows.Forms.Button()
    Me.btnUpd = New System.Windows.Forms.Button()
    Me.btnIns = New System.Windows.Forms.Button()
    Me.dgvYanishiNyukinList = New System.Windows.Forms.DataGridView()
    Me.lstRoom = New System.Windows.Forms.ListBox()
    Me.btnLst = New System.Windows.Forms.Button()
    Me.txtBukken_id = New System.Windows.Forms.TextBox()
    Me.txtRoom_id = New System.Windows.Forms.TextBox()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.txtSeikyutsuki_To = New REMS.NullableDateTimePicker2()
    Me.txtSeikyutsuki_From = New REMS.NullableDateTimePicker2()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.cmbNyukin_Flag = New System.Windows.Forms.ComboBox()
    Me.lblRow = New System.Windows.Forms.Label()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Label10 = New System.Windows.Forms.Label()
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
    Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYUSAKI_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_MONTH = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEIKYU_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTAX_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTAX_RATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colTAX_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colNYUKIN_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colMISHU = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colNYUKIN_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colOWNER_SEIKYU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.colOWNER_NYUKIN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
    Me.gbSeikyu.SuspendLayout()
    CType(Me.dgvYanishiNyukinList, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'btnCsv
    '
    Me.btnCsv.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnCsv.BackColor = System.Drawing.Color.LightSeaGreen
    Me.btnCsv.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnCsv.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnCsv.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnCsv.Location = New System.Drawing.Point(1004, 12)
    Me.btnCsv.Name = "btnCsv"
    Me.btnCsv.Size = New System.Drawing.Size(105, 35)
    Me.btnCsv.TabIndex = 17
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
    Me.btnClear.Location = New System.Drawing.Point(878, 12)
    Me.btnClear.Name = "btnClear"
    Me.btnClear.Size = New System.Drawing.Size(105, 35)
    Me.btnClear.TabIndex = 16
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
    Me.btnSearch.Location = New System.Drawing.Point(752, 12)
    Me.btnSearch.Name = "btnSearch"
    Me.btnSearch.Size = New System.Drawing.Size(105, 35)
    Me.btnSearch.TabIndex = 15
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
    Me.btnEnd.TabIndex = 18
    Me.btnEnd.Text = "終了"
    Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnEnd.UseVisualStyleBackColor = False
    '
    'gbSeikyu
    '
    Me.gbSeikyu.Controls.Add(Me.rbGyosya)
    Me.gbSeikyu.Controls.Add(Me.rbYanushi)
    Me.gbSeikyu.Controls.Add(Me.rbAll)
    Me.gbSeikyu.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.gbSeikyu.Location = New System.Drawing.Point(131, 50)
    Me.gbSeikyu.Name = "gbSeikyu"
    Me.gbSeikyu.Size = New System.Drawing.Size(369, 42)
    Me.gbSeikyu.TabIndex = 0
    Me.gbSeikyu.TabStop = False
    '
    'rbGyosya
    '
    Me.rbGyosya.AutoSize = True
    Me.rbGyosya.Location = New System.Drawing.Point(243, 13)
    Me.rbGyosya.Name = "rbGyosya"
    Me.rbGyosya.Size = New System.Drawing.Size(53, 24)
    Me.rbGyosya.TabIndex = 2
    Me.rbGyosya.Text = "業者"
    Me.rbGyosya.UseVisualStyleBackColor = True
    '
    'rbYanushi
    '
    Me.rbYanushi.AutoSize = True
    Me.rbYanushi.Location = New System.Drawing.Point(131, 13)
    Me.rbYanushi.Name = "rbYanushi"
    Me.rbYanushi.Size = New System.Drawing.Size(53, 24)
    Me.rbYanushi.TabIndex = 1
    Me.rbYanushi.Text = "家主"
    Me.rbYanushi.UseVisualStyleBackColor = True
    '
    'rbAll
    '
    Me.rbAll.AutoSize = True
    Me.rbAll.Checked = True
    Me.rbAll.Location = New System.Drawing.Point(6, 13)
    Me.rbAll.Name = "rbAll"
    Me.rbAll.Size = New System.Drawing.Size(66, 24)
    Me.rbAll.TabIndex = 0
    Me.rbAll.TabStop = True
    Me.rbAll.Text = "すべて"
    Me.rbAll.UseVisualStyleBackColor = True
    '
    'Label1
    '
    Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label1.Location = New System.Drawing.Point(25, 64)
    Me.Label1.Name = "Label1"
    Me.Label1.Size = New System.Drawing.Size(61, 27)
    Me.Label1.TabIndex = 0
    Me.Label1.Text = "請求区分"
    Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSeikyusaki_id
    '
    Me.txtSeikyusaki_id.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtSeikyusaki_id.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtSeikyusaki_id.Location = New System.Drawing.Point(131, 97)
    Me.txtSeikyusaki_id.MaxLength = 9
    Me.txtSeikyusaki_id.Name = "txtSeikyusaki_id"
    Me.txtSeikyusaki_id.Size = New System.Drawing.Size(100, 27)
    Me.txtSeikyusaki_id.TabIndex = 1
    Me.txtSeikyusaki_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'btnSeikyusaki
    '
    Me.btnSeikyusaki.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnSeikyusaki.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnSeikyusaki.Location = New System.Drawing.Point(237, 97)
    Me.btnSeikyusaki.Name = "btnSeikyusaki"
    Me.btnSeikyusaki.Size = New System.Drawing.Size(27, 27)
    Me.btnSeikyusaki.TabIndex = 2
    Me.btnSeikyusaki.Text = "🔍"
    Me.btnSeikyusaki.UseVisualStyleBackColor = True
    '
    'lblSeikyusaki
    '
    Me.lblSeikyusaki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblSeikyusaki.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.lblSeikyusaki.Location = New System.Drawing.Point(270, 97)
    Me.lblSeikyusaki.Name = "lblSeikyusaki"
    Me.lblSeikyusaki.Padding = New System.Windows.Forms.Padding(1)
    Me.lblSeikyusaki.Size = New System.Drawing.Size(330, 27)
    Me.lblSeikyusaki.TabIndex = 2
    Me.lblSeikyusaki.Text = "請求先名"
    Me.lblSeikyusaki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label3
    '
    Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label3.Location = New System.Drawing.Point(25, 97)
    Me.Label3.Name = "Label3"
    Me.Label3.Size = New System.Drawing.Size(63, 27)
    Me.Label3.TabIndex = 1
    Me.Label3.Text = "請求先ID"
    Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtBukken_no
    '
    Me.txtBukken_no.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtBukken_no.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtBukken_no.Location = New System.Drawing.Point(131, 163)
    Me.txtBukken_no.MaxLength = 9
    Me.txtBukken_no.Name = "txtBukken_no"
    Me.txtBukken_no.Size = New System.Drawing.Size(100, 27)
    Me.txtBukken_no.TabIndex = 7
    Me.txtBukken_no.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'btnBukken
    '
    Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnBukken.Location = New System.Drawing.Point(237, 163)
    Me.btnBukken.Name = "btnBukken"
    Me.btnBukken.Size = New System.Drawing.Size(27, 27)
    Me.btnBukken.TabIndex = 8
    Me.btnBukken.Text = "🔍"
    Me.btnBukken.UseVisualStyleBackColor = True
    '
    'lblBukken_mei
    '
    Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblBukken_mei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.lblBukken_mei.Location = New System.Drawing.Point(270, 163)
    Me.lblBukken_mei.Name = "lblBukken_mei"
    Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
    Me.lblBukken_mei.Size = New System.Drawing.Size(330, 27)
    Me.lblBukken_mei.TabIndex = 8
    Me.lblBukken_mei.Text = "物件名"
    Me.lblBukken_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'Label5
    '
    Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label5.Location = New System.Drawing.Point(25, 163)
    Me.Label5.Name = "Label5"
    Me.Label5.Size = New System.Drawing.Size(61, 27)
    Me.Label5.TabIndex = 7
    Me.Label5.Text = "物件番号"
    Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtRoom_no
    '
    Me.txtRoom_no.Enabled = False
    Me.txtRoom_no.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtRoom_no.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtRoom_no.Location = New System.Drawing.Point(752, 163)
    Me.txtRoom_no.MaxLength = 16
    Me.txtRoom_no.Name = "txtRoom_no"
    Me.txtRoom_no.Size = New System.Drawing.Size(166, 27)
    Me.txtRoom_no.TabIndex = 9
    '
    'Label6
    '
    Me.Label6.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label6.Location = New System.Drawing.Point(646, 163)
    Me.Label6.Name = "Label6"
    Me.Label6.Size = New System.Drawing.Size(61, 27)
    Me.Label6.TabIndex = 9
    Me.Label6.Text = "部屋番号"
    Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtKeiyaku_id
    '
    Me.txtKeiyaku_id.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtKeiyaku_id.Location = New System.Drawing.Point(131, 196)
    Me.txtKeiyaku_id.MaxLength = 9
    Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
    Me.txtKeiyaku_id.Size = New System.Drawing.Size(100, 27)
    Me.txtKeiyaku_id.TabIndex = 12
    Me.txtKeiyaku_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
    '
    'Label7
    '
    Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label7.Location = New System.Drawing.Point(25, 196)
    Me.Label7.Name = "Label7"
    Me.Label7.Size = New System.Drawing.Size(50, 27)
    Me.Label7.TabIndex = 12
    Me.Label7.Text = "契約ID"
    Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'btnKeiyaku
    '
    Me.btnKeiyaku.FlatStyle = System.Windows.Forms.FlatStyle.System
    Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.btnKeiyaku.Location = New System.Drawing.Point(237, 196)
    Me.btnKeiyaku.Name = "btnKeiyaku"
    Me.btnKeiyaku.Size = New System.Drawing.Size(27, 27)
    Me.btnKeiyaku.TabIndex = 13
    Me.btnKeiyaku.Text = "🔍"
    Me.btnKeiyaku.UseVisualStyleBackColor = True
    '
    'btnDel
    '
    Me.btnDel.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
    Me.btnDel.BackColor = System.Drawing.Color.Blue
    Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
    Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
    Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
    Me.btnDel.Location = New System.Drawing.Point(1130, 610)
    Me.btnDel.Name = "btnDel"
    Me.btnDel.Size = New System.Drawing.Size(105, 35)
    Me.btnDel.TabIndex = 21
    Me.btnDel.Text = "入金削除"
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
    Me.btnUpd.Location = New System.Drawing.Point(1004, 610)
    Me.btnUpd.Name = "btnUpd"
    Me.btnUpd.Size = New System.Drawing.Size(105, 35)
    Me.btnUpd.TabIndex = 20
    Me.btnUpd.Text = "入金更新"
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
    Me.btnIns.Location = New System.Drawing.Point(878, 610)
    Me.btnIns.Name = "btnIns"
    Me.btnIns.Size = New System.Drawing.Size(105, 35)
    Me.btnIns.TabIndex = 19
    Me.btnIns.Text = "入金登録"
    Me.btnIns.TextAlign = System.Drawing.ContentAlignment.BottomCenter
    Me.btnIns.UseVisualStyleBackColor = False
    '
    'dgvYanishiNyukinList
    '
    Me.dgvYanishiNyukinList.AllowUserToAddRows = False
    Me.dgvYanishiNyukinList.AllowUserToDeleteRows = False
    Me.dgvYanishiNyukinList.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
    Me.dgvYanishiNyukinList.BorderStyle = System.Windows.Forms.BorderStyle.None
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.dgvYanishiNyukinList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
    Me.dgvYanishiNyukinList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.dgvYanishiNyukinList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colSEIKYU_KBN, Me.colSEIKYUSAKI_ID, Me.colSEIKYU_MONTH, Me.colSEIKYU_DATE, Me.colSEIKYU_ITEM, Me.colSEIKYU_GAKU, Me.colTAX_KBN, Me.colTAX_RATE, Me.colTAX_GAKU, Me.colNYUKIN_KBN, Me.colNYUKIN_GAKU, Me.colMISHU, Me.colNYUKIN_DATE, Me.colOWNER_SEIKYU_ID, Me.colSEQ_NO, Me.colOWNER_NYUKIN_ID})
    Me.dgvYanishiNyukinList.EnableHeadersVisualStyles = False
    Me.dgvYanishiNyukinList.Location = New System.Drawing.Point(25, 239)
    Me.dgvYanishiNyukinList.Name = "dgvYanishiNyukinList"
    Me.dgvYanishiNyukinList.ReadOnly = True
    Me.dgvYanishiNyukinList.RowHeadersVisible = False
    Me.dgvYanishiNyukinList.RowHeadersWidth = 51
    Me.dgvYanishiNyukinList.RowTemplate.Height = 25
    Me.dgvYanishiNyukinList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.dgvYanishiNyukinList.Size = New System.Drawing.Size(1210, 355)
    Me.dgvYanishiNyukinList.TabIndex = 20
    Me.dgvYanishiNyukinList.TabStop = False
    '
    'lstRoom
    '
    Me.lstRoom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.lstRoom.FormattingEnabled = True
    Me.lstRoom.ItemHeight = 20
    Me.lstRoom.Location = New System.Drawing.Point(924, 163)
    Me.lstRoom.Name = "lstRoom"
    Me.lstRoom.Size = New System.Drawing.Size(151, 4)
    Me.lstRoom.TabIndex = 11
    Me.lstRoom.Visible = False
    '
    'btnLst
    '
    Me.btnLst.Enabled = False
    Me.btnLst.Location = New System.Drawing.Point(924, 163)
    Me.btnLst.Name = "btnLst"
    Me.btnLst.Size = New System.Drawing.Size(27, 27)
    Me.btnLst.TabIndex = 10
    Me.btnLst.Text = "▲"
    Me.btnLst.UseVisualStyleBackColor = True
    '
    'txtBukken_id
    '
    Me.txtBukken_id.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtBukken_id.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtBukken_id.Location = New System.Drawing.Point(606, 163)
    Me.txtBukken_id.MaxLength = 9
    Me.txtBukken_id.Name = "txtBukken_id"
    Me.txtBukken_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.txtBukken_id.Size = New System.Drawing.Size(34, 27)
    Me.txtBukken_id.TabIndex = 12
    Me.txtBukken_id.Visible = False
    '
    'txtRoom_id
    '
    Me.txtRoom_id.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtRoom_id.ImeMode = System.Windows.Forms.ImeMode.Disable
    Me.txtRoom_id.Location = New System.Drawing.Point(1081, 163)
    Me.txtRoom_id.MaxLength = 9
    Me.txtRoom_id.Name = "txtRoom_id"
    Me.txtRoom_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
    Me.txtRoom_id.Size = New System.Drawing.Size(114, 27)
    Me.txtRoom_id.TabIndex = 16
    Me.txtRoom_id.Visible = False
    '
    'Label2
    '
    Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label2.Location = New System.Drawing.Point(270, 130)
    Me.Label2.Name = "Label2"
    Me.Label2.Size = New System.Drawing.Size(27, 27)
    Me.Label2.TabIndex = 4
    Me.Label2.Text = "～"
    Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label4
    '
    Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label4.Location = New System.Drawing.Point(25, 130)
    Me.Label4.Name = "Label4"
    Me.Label4.Size = New System.Drawing.Size(48, 27)
    Me.Label4.TabIndex = 3
    Me.Label4.Text = "家賃月"
    Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSeikyutsuki_To
    '
    Me.txtSeikyutsuki_To.CustomFormat = "yyyy/MM"
    Me.txtSeikyutsuki_To.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtSeikyutsuki_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyutsuki_To.Location = New System.Drawing.Point(304, 130)
    Me.txtSeikyutsuki_To.Name = "txtSeikyutsuki_To"
    Me.txtSeikyutsuki_To.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyutsuki_To.TabIndex = 4
    Me.txtSeikyutsuki_To.Value = Nothing
    '
    'txtSeikyutsuki_From
    '
    Me.txtSeikyutsuki_From.CustomFormat = "yyyy/MM"
    Me.txtSeikyutsuki_From.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtSeikyutsuki_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyutsuki_From.Location = New System.Drawing.Point(131, 130)
    Me.txtSeikyutsuki_From.Name = "txtSeikyutsuki_From"
    Me.txtSeikyutsuki_From.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyutsuki_From.TabIndex = 3
    Me.txtSeikyutsuki_From.Value = Nothing
    '
    'Label8
    '
    Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label8.Location = New System.Drawing.Point(646, 196)
    Me.Label8.Name = "Label8"
    Me.Label8.Size = New System.Drawing.Size(74, 27)
    Me.Label8.TabIndex = 14
    Me.Label8.Text = "入金フラグ"
    Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'cmbNyukin_Flag
    '
    Me.cmbNyukin_Flag.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    Me.cmbNyukin_Flag.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.cmbNyukin_Flag.FormattingEnabled = True
    Me.cmbNyukin_Flag.Location = New System.Drawing.Point(752, 196)
    Me.cmbNyukin_Flag.Name = "cmbNyukin_Flag"
    Me.cmbNyukin_Flag.Size = New System.Drawing.Size(133, 28)
    Me.cmbNyukin_Flag.TabIndex = 14
    '
    'lblRow
    '
    Me.lblRow.AutoSize = True
    Me.lblRow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblRow.Location = New System.Drawing.Point(131, 18)
    Me.lblRow.Name = "lblRow"
    Me.lblRow.Size = New System.Drawing.Size(25, 22)
    Me.lblRow.TabIndex = 125
    Me.lblRow.Text = "-1"
    Me.lblRow.Visible = False
    '
    'Label9
    '
    Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label9.Location = New System.Drawing.Point(891, 130)
    Me.Label9.Name = "Label9"
    Me.Label9.Size = New System.Drawing.Size(27, 27)
    Me.Label9.TabIndex = 6
    Me.Label9.Text = "～"
    Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
    '
    'Label10
    '
    Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Label10.Location = New System.Drawing.Point(646, 130)
    Me.Label10.Name = "Label10"
    Me.Label10.Size = New System.Drawing.Size(61, 27)
    Me.Label10.TabIndex = 5
    Me.Label10.Text = "請求締日"
    Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
    '
    'txtSeikyubi_To
    '
    Me.txtSeikyubi_To.CustomFormat = "yyyy/MM/dd"
    Me.txtSeikyubi_To.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtSeikyubi_To.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyubi_To.Location = New System.Drawing.Point(924, 130)
    Me.txtSeikyubi_To.Name = "txtSeikyubi_To"
    Me.txtSeikyubi_To.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyubi_To.TabIndex = 6
    Me.txtSeikyubi_To.Value = Nothing
    '
    'txtSeikyubi_From
    '
    Me.txtSeikyubi_From.CustomFormat = "yyyy/MM/dd"
    Me.txtSeikyubi_From.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.txtSeikyubi_From.Format = System.Windows.Forms.DateTimePickerFormat.Custom
    Me.txtSeikyubi_From.Location = New System.Drawing.Point(752, 130)
    Me.txtSeikyubi_From.Name = "txtSeikyubi_From"
    Me.txtSeikyubi_From.Size = New System.Drawing.Size(133, 27)
    Me.txtSeikyubi_From.TabIndex = 5
    Me.txtSeikyubi_From.Value = Nothing
    '
    'Label15
    '
    Me.Label15.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.Label15.AutoSize = True
    Me.Label15.Location = New System.Drawing.Point(711, 613)
    Me.Label15.Name = "Label15"
    Me.Label15.Size = New System.Drawing.Size(35, 20)
    Me.Label15.TabIndex = 157
    Me.Label15.Text = "件数"
    '
    'lblRowCount
    '
    Me.lblRowCount.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblRowCount.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblRowCount.Location = New System.Drawing.Point(752, 610)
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
    Me.Label14.Location = New System.Drawing.Point(291, 613)
    Me.Label14.Name = "Label14"
    Me.Label14.Size = New System.Drawing.Size(74, 20)
    Me.Label14.TabIndex = 155
    Me.Label14.Text = "入金額合計"
    '
    'lblNyukin_Gaku_Gokei
    '
    Me.lblNyukin_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblNyukin_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblNyukin_Gaku_Gokei.Location = New System.Drawing.Point(371, 610)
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
    Me.Label13.Location = New System.Drawing.Point(81, 613)
    Me.Label13.Name = "Label13"
    Me.Label13.Size = New System.Drawing.Size(74, 20)
    Me.Label13.TabIndex = 153
    Me.Label13.Text = "請求額合計"
    '
    'lblSeikyu_Gaku_Gokei
    '
    Me.lblSeikyu_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblSeikyu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblSeikyu_Gaku_Gokei.Location = New System.Drawing.Point(161, 610)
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
    Me.Label16.Location = New System.Drawing.Point(501, 613)
    Me.Label16.Name = "Label16"
    Me.Label16.Size = New System.Drawing.Size(74, 20)
    Me.Label16.TabIndex = 163
    Me.Label16.Text = "未収金合計"
    '
    'lblMishu_Gaku_Gokei
    '
    Me.lblMishu_Gaku_Gokei.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
    Me.lblMishu_Gaku_Gokei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
    Me.lblMishu_Gaku_Gokei.Location = New System.Drawing.Point(581, 610)
    Me.lblMishu_Gaku_Gokei.Name = "lblMishu_Gaku_Gokei"
    Me.lblMishu_Gaku_Gokei.Padding = New System.Windows.Forms.Padding(1)
    Me.lblMishu_Gaku_Gokei.Size = New System.Drawing.Size(120, 27)
    Me.lblMishu_Gaku_Gokei.TabIndex = 162
    Me.lblMishu_Gaku_Gokei.Text = "10,000"
    Me.lblMishu_Gaku_Gokei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
    '
    'colBUKKEN_MEI
    '
    Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
    Me.colBUKKEN_MEI.HeaderText = "物件名"
    Me.colBUKKEN_MEI.MinimumWidth = 6
    Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
    Me.colBUKKEN_MEI.ReadOnly = True
    Me.colBUKKEN_MEI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colBUKKEN_MEI.Width = 160
    '
    'colROOM_NO
    '
    Me.colROOM_NO.DataPropertyName = "ROOM_NO"
    Me.colROOM_NO.HeaderText = "部屋"
    Me.colROOM_NO.MinimumWidth = 6
    Me.colROOM_NO.Name = "colROOM_NO"
    Me.colROOM_NO.ReadOnly = True
    Me.colROOM_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colROOM_NO.Width = 65
    '
    'colSEIKYU_KBN
    '
    Me.colSEIKYU_KBN.DataPropertyName = "SEIKYU_KBN"
    Me.colSEIKYU_KBN.HeaderText = "請求区分"
    Me.colSEIKYU_KBN.MinimumWidth = 6
    Me.colSEIKYU_KBN.Name = "colSEIKYU_KBN"
    Me.colSEIKYU_KBN.ReadOnly = True
    Me.colSEIKYU_KBN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEIKYU_KBN.Width = 80
    '
    'colSEIKYUSAKI_ID
    '
    Me.colSEIKYUSAKI_ID.DataPropertyName = "SEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.HeaderText = "請求先"
    Me.colSEIKYUSAKI_ID.MinimumWidth = 6
    Me.colSEIKYUSAKI_ID.Name = "colSEIKYUSAKI_ID"
    Me.colSEIKYUSAKI_ID.ReadOnly = True
    Me.colSEIKYUSAKI_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEIKYUSAKI_ID.Width = 130
    '
    'colSEIKYU_MONTH
    '
    Me.colSEIKYU_MONTH.DataPropertyName = "SEIKYU_MONTH"
    Me.colSEIKYU_MONTH.HeaderText = "家賃月"
    Me.colSEIKYU_MONTH.MinimumWidth = 6
    Me.colSEIKYU_MONTH.Name = "colSEIKYU_MONTH"
    Me.colSEIKYU_MONTH.ReadOnly = True
    Me.colSEIKYU_MONTH.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEIKYU_MONTH.Width = 70
    '
    'colSEIKYU_DATE
    '
    Me.colSEIKYU_DATE.DataPropertyName = "SEIKYU_DATE"
    Me.colSEIKYU_DATE.HeaderText = "請求締日"
    Me.colSEIKYU_DATE.MinimumWidth = 6
    Me.colSEIKYU_DATE.Name = "colSEIKYU_DATE"
    Me.colSEIKYU_DATE.ReadOnly = True
    Me.colSEIKYU_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEIKYU_DATE.Width = 90
    '
    'colSEIKYU_ITEM
    '
    Me.colSEIKYU_ITEM.DataPropertyName = "NYUKIN_ITEM_MEI"
    Me.colSEIKYU_ITEM.HeaderText = "請求項目"
    Me.colSEIKYU_ITEM.MinimumWidth = 6
    Me.colSEIKYU_ITEM.Name = "colSEIKYU_ITEM"
    Me.colSEIKYU_ITEM.ReadOnly = True
    Me.colSEIKYU_ITEM.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEIKYU_ITEM.Width = 115
    '
    'colSEIKYU_GAKU
    '
    Me.colSEIKYU_GAKU.DataPropertyName = "SEIKYU_GAKU"
    DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle1.Format = "#,0"
    DataGridViewCellStyle1.NullValue = Nothing
    Me.colSEIKYU_GAKU.DefaultCellStyle = DataGridViewCellStyle1
    Me.colSEIKYU_GAKU.HeaderText = "請求額"
    Me.colSEIKYU_GAKU.MinimumWidth = 6
    Me.colSEIKYU_GAKU.Name = "colSEIKYU_GAKU"
    Me.colSEIKYU_GAKU.ReadOnly = True
    Me.colSEIKYU_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'colTAX_KBN
    '
    Me.colTAX_KBN.DataPropertyName = "TAX_KBN"
    Me.colTAX_KBN.HeaderText = "税区分"
    Me.colTAX_KBN.MinimumWidth = 6
    Me.colTAX_KBN.Name = "colTAX_KBN"
    Me.colTAX_KBN.ReadOnly = True
    Me.colTAX_KBN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colTAX_KBN.Width = 70
    '
    'colTAX_RATE
    '
    Me.colTAX_RATE.DataPropertyName = "TAX_RATE"
    Me.colTAX_RATE.HeaderText = "税率"
    Me.colTAX_RATE.MinimumWidth = 6
    Me.colTAX_RATE.Name = "colTAX_RATE"
    Me.colTAX_RATE.ReadOnly = True
    Me.colTAX_RATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colTAX_RATE.Width = 50
    '
    'colTAX_GAKU
    '
    Me.colTAX_GAKU.DataPropertyName = "TAX_GAKU"
    DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle2.Format = "#,0"
    Me.colTAX_GAKU.DefaultCellStyle = DataGridViewCellStyle2
    Me.colTAX_GAKU.HeaderText = "税額"
    Me.colTAX_GAKU.MinimumWidth = 6
    Me.colTAX_GAKU.Name = "colTAX_GAKU"
    Me.colTAX_GAKU.ReadOnly = True
    Me.colTAX_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colTAX_GAKU.Width = 80
    '
    'colNYUKIN_KBN
    '
    Me.colNYUKIN_KBN.DataPropertyName = "NYUKIN_KBN"
    Me.colNYUKIN_KBN.HeaderText = "入金区分"
    Me.colNYUKIN_KBN.MinimumWidth = 6
    Me.colNYUKIN_KBN.Name = "colNYUKIN_KBN"
    Me.colNYUKIN_KBN.ReadOnly = True
    Me.colNYUKIN_KBN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colNYUKIN_KBN.Width = 80
    '
    'colNYUKIN_GAKU
    '
    Me.colNYUKIN_GAKU.DataPropertyName = "NYUKIN_GAKU"
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle3.Format = "#,0"
    Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle3
    Me.colNYUKIN_GAKU.HeaderText = "入金額"
    Me.colNYUKIN_GAKU.MinimumWidth = 6
    Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
    Me.colNYUKIN_GAKU.ReadOnly = True
    Me.colNYUKIN_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'colMISHU
    '
    Me.colMISHU.DataPropertyName = "MISHU"
    DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
    DataGridViewCellStyle5.Format = "#,0"
    Me.colMISHU.DefaultCellStyle = DataGridViewCellStyle5
    Me.colMISHU.HeaderText = "未収金"
    Me.colMISHU.MinimumWidth = 6
    Me.colMISHU.Name = "colMISHU"
    Me.colMISHU.ReadOnly = True
    Me.colMISHU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    '
    'colNYUKIN_DATE
    '
    Me.colNYUKIN_DATE.DataPropertyName = "NYUKIN_DATE"
    Me.colNYUKIN_DATE.HeaderText = "入出金日"
    Me.colNYUKIN_DATE.MinimumWidth = 6
    Me.colNYUKIN_DATE.Name = "colNYUKIN_DATE"
    Me.colNYUKIN_DATE.ReadOnly = True
    Me.colNYUKIN_DATE.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colNYUKIN_DATE.Width = 90
    '
    'colOWNER_SEIKYU_ID
    '
    Me.colOWNER_SEIKYU_ID.DataPropertyName = "OWNER_SEIKYU_ID"
    Me.colOWNER_SEIKYU_ID.HeaderText = "請求ID"
    Me.colOWNER_SEIKYU_ID.MinimumWidth = 6
    Me.colOWNER_SEIKYU_ID.Name = "colOWNER_SEIKYU_ID"
    Me.colOWNER_SEIKYU_ID.ReadOnly = True
    Me.colOWNER_SEIKYU_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colOWNER_SEIKYU_ID.Visible = False
    '
    'colSEQ_NO
    '
    Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
    Me.colSEQ_NO.HeaderText = "連番"
    Me.colSEQ_NO.MinimumWidth = 6
    Me.colSEQ_NO.Name = "colSEQ_NO"
    Me.colSEQ_NO.ReadOnly = True
    Me.colSEQ_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colSEQ_NO.Visible = False
    '
    'colOWNER_NYUKIN_ID
    '
    Me.colOWNER_NYUKIN_ID.DataPropertyName = "OWNER_NYUKIN_ID"
    Me.colOWNER_NYUKIN_ID.HeaderText = "家主入金ID"
    Me.colOWNER_NYUKIN_ID.MinimumWidth = 6
    Me.colOWNER_NYUKIN_ID.Name = "colOWNER_NYUKIN_ID"
    Me.colOWNER_NYUKIN_ID.ReadOnly = True
    Me.colOWNER_NYUKIN_ID.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
    Me.colOWNER_NYUKIN_ID.Visible = False
    '
    'frmYanushiNyukinList
    '
    Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
    Me.ClientSize = New System.Drawing.Size(1264, 661)
    Me.Controls.Add(Me.Label16)
    Me.Controls.Add(Me.lblMishu_Gaku_Gokei)
    Me.Controls.Add(Me.Label15)
    Me.Controls.Add(Me.lblRowCount)
    Me.Controls.Add(Me.Label14)
    Me.Controls.Add(Me.lblNyukin_Gaku_Gokei)
    Me.Controls.Add(Me.Label13)
    Me.Controls.Add(Me.lblSeikyu_Gaku_Gokei)
    Me.Controls.Add(Me.Label9)
    Me.Controls.Add(Me.Label10)
    Me.Controls.Add(Me.txtSeikyubi_To)
    Me.Controls.Add(Me.txtSeikyubi_From)
    Me.Controls.Add(Me.lblRow)
    Me.Controls.Add(Me.lstRoom)
    Me.Controls.Add(Me.Label8)
    Me.Controls.Add(Me.cmbNyukin_Flag)
    Me.Controls.Add(Me.Label2)
    Me.Controls.Add(Me.Label4)
    Me.Controls.Add(Me.txtSeikyutsuki_To)
    Me.Controls.Add(Me.txtSeikyutsuki_From)
    Me.Controls.Add(Me.txtRoom_id)
    Me.Controls.Add(Me.txtBukken_id)
    Me.Controls.Add(Me.btnLst)
    Me.Controls.Add(Me.dgvYanishiNyukinList)
    Me.Controls.Add(Me.btnDel)
    Me.Controls.Add(Me.btnUpd)
    Me.Controls.Add(Me.btnIns)
    Me.Controls.Add(Me.btnKeiyaku)
    Me.Controls.Add(Me.Label7)
    Me.Controls.Add(Me.txtKeiyaku_id)
    Me.Controls.Add(Me.Label6)
    Me.Controls.Add(Me.txtRoom_no)
    Me.Controls.Add(Me.Label5)
    Me.Controls.Add(Me.lblBukken_mei)
    Me.Controls.Add(Me.btnBukken)
    Me.Controls.Add(Me.txtBukken_no)
    Me.Controls.Add(Me.Label3)
    Me.Controls.Add(Me.lblSeikyusaki)
    Me.Controls.Add(Me.btnSeikyusaki)
    Me.Controls.Add(Me.txtSeikyusaki_id)
    Me.Controls.Add(Me.Label1)
    Me.Controls.Add(Me.gbSeikyu)
    Me.Controls.Add(Me.btnCsv)
    Me.Controls.Add(Me.btnClear)
    Me.Controls.Add(Me.btnSearch)
    Me.Controls.Add(Me.btnEnd)
    Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
    Me.Name = "frmYanushiNyukinList"
    Me.Text = "家主・業者入金一覧"
    Me.gbSeikyu.ResumeLayout(False)
    Me.gbSeikyu.PerformLayout()
    CType(Me.dgvYanishiNyukinList, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
  Friend WithEvents btnCsv As Button
  Friend WithEvents btnClear As Button
  Friend WithEvents btnSearch As Button
  Friend WithEvents btnEnd As Button
  Friend WithEvents gbSeikyu As GroupBox
  Friend WithEvents rbGyosya As RadioButton
  Friend WithEvents rbYanushi As RadioButton
  Friend WithEvents rbAll As RadioButton
  Friend WithEvents Label1 As Label
  Friend WithEvents txtSeikyusaki_id As TextBox
  Friend WithEvents btnSeikyusaki As Button
  Friend WithEvents lblSeikyusaki As Label
  Friend WithEvents Label3 As Label
  Friend WithEvents txtBukken_no As TextBox
  Friend WithEvents btnBukken As Button
  Friend WithEvents lblBukken_mei As Label
  Friend WithEvents Label5 As Label
  Friend WithEvents txtRoom_no As TextBox
  Friend WithEvents Label6 As Label
  Friend WithEvents txtKeiyaku_id As TextBox
  Friend WithEvents Label7 As Label
  Friend WithEvents btnKeiyaku As Button
  Friend WithEvents btnDel As Button
  Friend WithEvents btnUpd As Button
  Friend WithEvents btnIns As Button
  Friend WithEvents dgvYanishiNyukinList As DataGridView
  Friend WithEvents lstRoom As ListBox
  Friend WithEvents btnLst As Button
  Friend WithEvents txtBukken_id As TextBox
  Friend WithEvents txtRoom_id As TextBox
  Friend WithEvents Label2 As Label
  Friend WithEvents Label4 As Label
  Friend WithEvents txtSeikyutsuki_To As NullableDateTimePicker2
  Friend WithEvents txtSeikyutsuki_From As NullableDateTimePicker2
  Friend WithEvents Label8 As Label
  Friend WithEvents cmbNyukin_Flag As ComboBox
  Friend WithEvents colcolTAX_KBN As DataGridViewTextBoxColumn
  Friend WithEvents lblRow As Label
  Friend WithEvents Label9 As Label
  Friend WithEvents Label10 As Label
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
  Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
  Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_KBN As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYUSAKI_ID As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_MONTH As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_DATE As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_ITEM As DataGridViewTextBoxColumn
  Friend WithEvents colSEIKYU_GAKU As DataGridViewTextBoxColumn
  Friend WithEvents colTAX_KBN As DataGridViewTextBoxColumn
  Friend WithEvents colTAX_RATE As DataGridViewTextBoxColumn
  Friend WithEvents colTAX_GAKU As DataGridViewTextBoxColumn
  Friend WithEvents colNYUKIN_KBN As DataGridViewTextBoxColumn
  Friend WithEvents colNYUKIN_GAKU As DataGridViewTextBoxColumn
  Friend WithEvents colMISHU As DataGridViewTextBoxColumn
  Friend WithEvents colNYUKIN_DATE As DataGridViewTextBoxColumn
  Friend WithEvents colOWNER_SEIKYU_ID As DataGridViewTextBoxColumn
  Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
  Friend WithEvents colOWNER_NYUKIN_ID As DataGridViewTextBoxColumn
End Class
