<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeiyakuNyukinEnt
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
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblBukken_no = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBukken_mei = New System.Windows.Forms.Label()
        Me.lblRoom_no = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblKys_id = New System.Windows.Forms.Label()
        Me.lblSeikyusaki_id = New System.Windows.Forms.Label()
        Me.lblSeikyuhi = New System.Windows.Forms.Label()
        Me.lblSeikyu_item_mei = New System.Windows.Forms.Label()
        Me.lblSeikyu_gaku = New System.Windows.Forms.Label()
        Me.lblTax_kbn = New System.Windows.Forms.Label()
        Me.lblTax_rate = New System.Windows.Forms.Label()
        Me.lblTax_gaku = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNyukin_id = New System.Windows.Forms.TextBox()
        Me.txtNyukin_gaku = New System.Windows.Forms.TextBox()
        Me.txtNyukinhi = New REMS.NullableDateTimePicker2()
        Me.cmbNyukin_kbn = New System.Windows.Forms.ComboBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.lblKys_mei = New System.Windows.Forms.Label()
        Me.lblSeikyusaki_mei = New System.Windows.Forms.Label()
        Me.txtNyukin_seq = New System.Windows.Forms.TextBox()
        Me.Label30 = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtSeikyu_id = New System.Windows.Forms.TextBox()
        Me.txtSeikyu_seq = New System.Windows.Forms.TextBox()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.lblMishu_gaku = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNyukin_End_gaku = New System.Windows.Forms.Label()
        Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
        Me.lblSeikyu_item = New System.Windows.Forms.Label()
        Me.txtNyukin_gaku_pre = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSeikyutsuki = New System.Windows.Forms.Label()
        Me.txtKyseq = New System.Windows.Forms.TextBox()
        Me.txtBukken_id = New System.Windows.Forms.TextBox()
        Me.txtRoom_id = New System.Windows.Forms.TextBox()
        Me.txtSURPLUS_ID = New System.Windows.Forms.TextBox()
        Me.cmbSurplus = New System.Windows.Forms.ComboBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(287, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 4
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(408, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 5
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SeaGreen
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 53)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(488, 22)
        Me.Label2.TabIndex = 107
        Me.Label2.Text = "請求情報"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_no
        '
        Me.lblBukken_no.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_no.Location = New System.Drawing.Point(128, 79)
        Me.lblBukken_no.Name = "lblBukken_no"
        Me.lblBukken_no.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_no.Size = New System.Drawing.Size(100, 27)
        Me.lblBukken_no.TabIndex = 108
        Me.lblBukken_no.Text = "物件番号"
        Me.lblBukken_no.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 79)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(61, 27)
        Me.Label3.TabIndex = 109
        Me.Label3.Text = "物件番号"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_mei
        '
        Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei.Location = New System.Drawing.Point(234, 79)
        Me.lblBukken_mei.Name = "lblBukken_mei"
        Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei.Size = New System.Drawing.Size(279, 27)
        Me.lblBukken_mei.TabIndex = 110
        Me.lblBukken_mei.Text = "物件名"
        Me.lblBukken_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRoom_no
        '
        Me.lblRoom_no.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRoom_no.Location = New System.Drawing.Point(128, 109)
        Me.lblRoom_no.Name = "lblRoom_no"
        Me.lblRoom_no.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRoom_no.Size = New System.Drawing.Size(133, 27)
        Me.lblRoom_no.TabIndex = 111
        Me.lblRoom_no.Text = "部屋番号"
        Me.lblRoom_no.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 109)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 27)
        Me.Label6.TabIndex = 112
        Me.Label6.Text = "部屋番号"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKys_id
        '
        Me.lblKys_id.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKys_id.Location = New System.Drawing.Point(128, 139)
        Me.lblKys_id.Name = "lblKys_id"
        Me.lblKys_id.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKys_id.Size = New System.Drawing.Size(100, 27)
        Me.lblKys_id.TabIndex = 113
        Me.lblKys_id.Text = "契約者ID"
        Me.lblKys_id.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyusaki_id
        '
        Me.lblSeikyusaki_id.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki_id.Location = New System.Drawing.Point(128, 169)
        Me.lblSeikyusaki_id.Name = "lblSeikyusaki_id"
        Me.lblSeikyusaki_id.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki_id.Size = New System.Drawing.Size(100, 27)
        Me.lblSeikyusaki_id.TabIndex = 114
        Me.lblSeikyusaki_id.Text = "請求先ID"
        Me.lblSeikyusaki_id.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyuhi
        '
        Me.lblSeikyuhi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyuhi.Location = New System.Drawing.Point(128, 229)
        Me.lblSeikyuhi.Name = "lblSeikyuhi"
        Me.lblSeikyuhi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyuhi.Size = New System.Drawing.Size(133, 27)
        Me.lblSeikyuhi.TabIndex = 115
        Me.lblSeikyuhi.Text = "請求締日"
        Me.lblSeikyuhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu_item_mei
        '
        Me.lblSeikyu_item_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_item_mei.Location = New System.Drawing.Point(128, 259)
        Me.lblSeikyu_item_mei.Name = "lblSeikyu_item_mei"
        Me.lblSeikyu_item_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_item_mei.Size = New System.Drawing.Size(180, 27)
        Me.lblSeikyu_item_mei.TabIndex = 116
        Me.lblSeikyu_item_mei.Text = "請求項目"
        '
        'lblSeikyu_gaku
        '
        Me.lblSeikyu_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_gaku.Location = New System.Drawing.Point(128, 289)
        Me.lblSeikyu_gaku.Name = "lblSeikyu_gaku"
        Me.lblSeikyu_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblSeikyu_gaku.TabIndex = 117
        Me.lblSeikyu_gaku.Text = "請求額"
        Me.lblSeikyu_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax_kbn
        '
        Me.lblTax_kbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_kbn.Location = New System.Drawing.Point(128, 319)
        Me.lblTax_kbn.Name = "lblTax_kbn"
        Me.lblTax_kbn.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_kbn.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_kbn.TabIndex = 118
        Me.lblTax_kbn.Text = "税区分"
        Me.lblTax_kbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTax_rate
        '
        Me.lblTax_rate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_rate.Location = New System.Drawing.Point(128, 349)
        Me.lblTax_rate.Name = "lblTax_rate"
        Me.lblTax_rate.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_rate.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_rate.TabIndex = 119
        Me.lblTax_rate.Text = "税率"
        Me.lblTax_rate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax_gaku
        '
        Me.lblTax_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_gaku.Location = New System.Drawing.Point(128, 380)
        Me.lblTax_gaku.Name = "lblTax_gaku"
        Me.lblTax_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_gaku.TabIndex = 120
        Me.lblTax_gaku.Text = "税額"
        Me.lblTax_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.SeaGreen
        Me.Label15.ForeColor = System.Drawing.Color.White
        Me.Label15.Location = New System.Drawing.Point(25, 415)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(488, 22)
        Me.Label15.TabIndex = 121
        Me.Label15.Text = "入金情報"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukin_id
        '
        Me.txtNyukin_id.BackColor = System.Drawing.SystemColors.Control
        Me.txtNyukin_id.Enabled = False
        Me.txtNyukin_id.Location = New System.Drawing.Point(128, 473)
        Me.txtNyukin_id.MaxLength = 9
        Me.txtNyukin_id.Name = "txtNyukin_id"
        Me.txtNyukin_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNyukin_id.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_id.TabIndex = 1
        '
        'txtNyukin_gaku
        '
        Me.txtNyukin_gaku.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtNyukin_gaku.Location = New System.Drawing.Point(128, 503)
        Me.txtNyukin_gaku.MaxLength = 9
        Me.txtNyukin_gaku.Name = "txtNyukin_gaku"
        Me.txtNyukin_gaku.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_gaku.TabIndex = 1
        Me.txtNyukin_gaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNyukinhi
        '
        Me.txtNyukinhi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukinhi.Location = New System.Drawing.Point(128, 533)
        Me.txtNyukinhi.Name = "txtNyukinhi"
        Me.txtNyukinhi.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukinhi.TabIndex = 2
        Me.txtNyukinhi.Value = Nothing
        '
        'cmbNyukin_kbn
        '
        Me.cmbNyukin_kbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_kbn.FormattingEnabled = True
        Me.cmbNyukin_kbn.Location = New System.Drawing.Point(128, 563)
        Me.cmbNyukin_kbn.Name = "cmbNyukin_kbn"
        Me.cmbNyukin_kbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbNyukin_kbn.TabIndex = 3
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(25, 139)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(63, 27)
        Me.Label16.TabIndex = 126
        Me.Label16.Text = "契約者ID"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(25, 169)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(63, 27)
        Me.Label17.TabIndex = 127
        Me.Label17.Text = "請求先ID"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(25, 229)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(61, 27)
        Me.Label18.TabIndex = 128
        Me.Label18.Text = "請求締日"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(25, 259)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 27)
        Me.Label19.TabIndex = 129
        Me.Label19.Text = "請求項目"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(25, 289)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 27)
        Me.Label20.TabIndex = 130
        Me.Label20.Text = "請求額"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(25, 319)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 27)
        Me.Label21.TabIndex = 131
        Me.Label21.Text = "税区分"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(25, 349)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 27)
        Me.Label22.TabIndex = 132
        Me.Label22.Text = "税率"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(25, 380)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 27)
        Me.Label23.TabIndex = 133
        Me.Label23.Text = "税額"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.Location = New System.Drawing.Point(25, 473)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(50, 27)
        Me.Label24.TabIndex = 1
        Me.Label24.Text = "入金ID"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label25
        '
        Me.Label25.Location = New System.Drawing.Point(25, 503)
        Me.Label25.Name = "Label25"
        Me.Label25.Size = New System.Drawing.Size(48, 27)
        Me.Label25.TabIndex = 1
        Me.Label25.Text = "入金額"
        Me.Label25.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label26
        '
        Me.Label26.Location = New System.Drawing.Point(25, 533)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(48, 27)
        Me.Label26.TabIndex = 2
        Me.Label26.Text = "入金日"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label27
        '
        Me.Label27.Location = New System.Drawing.Point(25, 563)
        Me.Label27.Name = "Label27"
        Me.Label27.Size = New System.Drawing.Size(61, 28)
        Me.Label27.TabIndex = 3
        Me.Label27.Text = "入金区分"
        Me.Label27.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKys_mei
        '
        Me.lblKys_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKys_mei.Location = New System.Drawing.Point(234, 139)
        Me.lblKys_mei.Name = "lblKys_mei"
        Me.lblKys_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKys_mei.Size = New System.Drawing.Size(279, 27)
        Me.lblKys_mei.TabIndex = 138
        Me.lblKys_mei.Text = "契約者名"
        Me.lblKys_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyusaki_mei
        '
        Me.lblSeikyusaki_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki_mei.Location = New System.Drawing.Point(234, 169)
        Me.lblSeikyusaki_mei.Name = "lblSeikyusaki_mei"
        Me.lblSeikyusaki_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki_mei.Size = New System.Drawing.Size(279, 27)
        Me.lblSeikyusaki_mei.TabIndex = 139
        Me.lblSeikyusaki_mei.Text = "請求者名"
        Me.lblSeikyusaki_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukin_seq
        '
        Me.txtNyukin_seq.BackColor = System.Drawing.SystemColors.Control
        Me.txtNyukin_seq.Enabled = False
        Me.txtNyukin_seq.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtNyukin_seq.Location = New System.Drawing.Point(413, 473)
        Me.txtNyukin_seq.MaxLength = 4
        Me.txtNyukin_seq.Name = "txtNyukin_seq"
        Me.txtNyukin_seq.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNyukin_seq.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_seq.TabIndex = 2
        Me.txtNyukin_seq.Text = "1"
        Me.txtNyukin_seq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label30
        '
        Me.Label30.Location = New System.Drawing.Point(321, 473)
        Me.Label30.Name = "Label30"
        Me.Label30.Size = New System.Drawing.Size(61, 27)
        Me.Label30.TabIndex = 2
        Me.Label30.Text = "入金連番"
        Me.Label30.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(321, 503)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 27)
        Me.Label31.TabIndex = 4
        Me.Label31.Text = "未収額"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSeikyu_id
        '
        Me.txtSeikyu_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSeikyu_id.Location = New System.Drawing.Point(17, 14)
        Me.txtSeikyu_id.MaxLength = 9
        Me.txtSeikyu_id.Name = "txtSeikyu_id"
        Me.txtSeikyu_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyu_id.Size = New System.Drawing.Size(79, 27)
        Me.txtSeikyu_id.TabIndex = 140
        Me.txtSeikyu_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSeikyu_id.Visible = False
        '
        'txtSeikyu_seq
        '
        Me.txtSeikyu_seq.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSeikyu_seq.Location = New System.Drawing.Point(97, 14)
        Me.txtSeikyu_seq.MaxLength = 9
        Me.txtSeikyu_seq.Name = "txtSeikyu_seq"
        Me.txtSeikyu_seq.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyu_seq.Size = New System.Drawing.Size(78, 27)
        Me.txtSeikyu_seq.TabIndex = 141
        Me.txtSeikyu_seq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSeikyu_seq.Visible = False
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtUpdateTime.Location = New System.Drawing.Point(176, 38)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtUpdateTime.Size = New System.Drawing.Size(80, 27)
        Me.txtUpdateTime.TabIndex = 142
        Me.txtUpdateTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUpdateTime.Visible = False
        '
        'lblMishu_gaku
        '
        Me.lblMishu_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMishu_gaku.Location = New System.Drawing.Point(413, 503)
        Me.lblMishu_gaku.Name = "lblMishu_gaku"
        Me.lblMishu_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblMishu_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblMishu_gaku.TabIndex = 143
        Me.lblMishu_gaku.Text = "-10,000"
        Me.lblMishu_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(321, 380)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(74, 27)
        Me.Label1.TabIndex = 145
        Me.Label1.Text = "入金済金額"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukin_End_gaku
        '
        Me.lblNyukin_End_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyukin_End_gaku.Location = New System.Drawing.Point(413, 380)
        Me.lblNyukin_End_gaku.Name = "lblNyukin_End_gaku"
        Me.lblNyukin_End_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblNyukin_End_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblNyukin_End_gaku.TabIndex = 144
        Me.lblNyukin_End_gaku.Text = "10,000"
        Me.lblNyukin_End_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKeiyaku_id
        '
        Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKeiyaku_id.Location = New System.Drawing.Point(176, 14)
        Me.txtKeiyaku_id.MaxLength = 9
        Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
        Me.txtKeiyaku_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKeiyaku_id.Size = New System.Drawing.Size(78, 27)
        Me.txtKeiyaku_id.TabIndex = 146
        Me.txtKeiyaku_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKeiyaku_id.Visible = False
        '
        'lblSeikyu_item
        '
        Me.lblSeikyu_item.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_item.Location = New System.Drawing.Point(314, 259)
        Me.lblSeikyu_item.Name = "lblSeikyu_item"
        Me.lblSeikyu_item.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_item.Size = New System.Drawing.Size(150, 27)
        Me.lblSeikyu_item.TabIndex = 147
        Me.lblSeikyu_item.Text = "1010"
        Me.lblSeikyu_item.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSeikyu_item.Visible = False
        '
        'txtNyukin_gaku_pre
        '
        Me.txtNyukin_gaku_pre.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtNyukin_gaku_pre.Location = New System.Drawing.Point(413, 533)
        Me.txtNyukin_gaku_pre.MaxLength = 9
        Me.txtNyukin_gaku_pre.Name = "txtNyukin_gaku_pre"
        Me.txtNyukin_gaku_pre.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNyukin_gaku_pre.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_gaku_pre.TabIndex = 148
        Me.txtNyukin_gaku_pre.Visible = False
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 199)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(48, 27)
        Me.Label5.TabIndex = 150
        Me.Label5.Text = "家賃月"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyutsuki
        '
        Me.lblSeikyutsuki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyutsuki.Location = New System.Drawing.Point(128, 199)
        Me.lblSeikyutsuki.Name = "lblSeikyutsuki"
        Me.lblSeikyutsuki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyutsuki.Size = New System.Drawing.Size(133, 27)
        Me.lblSeikyutsuki.TabIndex = 149
        Me.lblSeikyutsuki.Text = "家賃月"
        Me.lblSeikyutsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKyseq
        '
        Me.txtKyseq.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtKyseq.Location = New System.Drawing.Point(97, 38)
        Me.txtKyseq.MaxLength = 9
        Me.txtKyseq.Name = "txtKyseq"
        Me.txtKyseq.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKyseq.Size = New System.Drawing.Size(78, 27)
        Me.txtKyseq.TabIndex = 151
        Me.txtKyseq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKyseq.Visible = False
        '
        'txtBukken_id
        '
        Me.txtBukken_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtBukken_id.Location = New System.Drawing.Point(444, 78)
        Me.txtBukken_id.MaxLength = 9
        Me.txtBukken_id.Name = "txtBukken_id"
        Me.txtBukken_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtBukken_id.Size = New System.Drawing.Size(78, 27)
        Me.txtBukken_id.TabIndex = 152
        Me.txtBukken_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtBukken_id.Visible = False
        '
        'txtRoom_id
        '
        Me.txtRoom_id.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtRoom_id.Location = New System.Drawing.Point(444, 107)
        Me.txtRoom_id.MaxLength = 9
        Me.txtRoom_id.Name = "txtRoom_id"
        Me.txtRoom_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtRoom_id.Size = New System.Drawing.Size(78, 27)
        Me.txtRoom_id.TabIndex = 153
        Me.txtRoom_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtRoom_id.Visible = False
        '
        'txtSURPLUS_ID
        '
        Me.txtSURPLUS_ID.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSURPLUS_ID.Location = New System.Drawing.Point(413, 563)
        Me.txtSURPLUS_ID.MaxLength = 9
        Me.txtSURPLUS_ID.Name = "txtSURPLUS_ID"
        Me.txtSURPLUS_ID.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSURPLUS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSURPLUS_ID.TabIndex = 154
        Me.txtSURPLUS_ID.Visible = False
        '
        'cmbSurplus
        '
        Me.cmbSurplus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSurplus.FormattingEnabled = True
        Me.cmbSurplus.Location = New System.Drawing.Point(128, 441)
        Me.cmbSurplus.Name = "cmbSurplus"
        Me.cmbSurplus.Size = New System.Drawing.Size(385, 28)
        Me.cmbSurplus.TabIndex = 0
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 441)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(97, 28)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "消込(過剰金)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmKeiyakuNyukinEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(534, 601)
        Me.Controls.Add(Me.cmbSurplus)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSURPLUS_ID)
        Me.Controls.Add(Me.txtRoom_id)
        Me.Controls.Add(Me.txtBukken_id)
        Me.Controls.Add(Me.txtKyseq)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.lblSeikyutsuki)
        Me.Controls.Add(Me.txtNyukin_gaku_pre)
        Me.Controls.Add(Me.lblSeikyu_item)
        Me.Controls.Add(Me.txtKeiyaku_id)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblNyukin_End_gaku)
        Me.Controls.Add(Me.lblMishu_gaku)
        Me.Controls.Add(Me.txtUpdateTime)
        Me.Controls.Add(Me.txtSeikyu_seq)
        Me.Controls.Add(Me.txtSeikyu_id)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.Label30)
        Me.Controls.Add(Me.txtNyukin_seq)
        Me.Controls.Add(Me.lblSeikyusaki_mei)
        Me.Controls.Add(Me.lblKys_mei)
        Me.Controls.Add(Me.Label27)
        Me.Controls.Add(Me.Label26)
        Me.Controls.Add(Me.Label25)
        Me.Controls.Add(Me.Label24)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.cmbNyukin_kbn)
        Me.Controls.Add(Me.txtNyukinhi)
        Me.Controls.Add(Me.txtNyukin_gaku)
        Me.Controls.Add(Me.txtNyukin_id)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.lblTax_gaku)
        Me.Controls.Add(Me.lblTax_rate)
        Me.Controls.Add(Me.lblTax_kbn)
        Me.Controls.Add(Me.lblSeikyu_gaku)
        Me.Controls.Add(Me.lblSeikyu_item_mei)
        Me.Controls.Add(Me.lblSeikyuhi)
        Me.Controls.Add(Me.lblSeikyusaki_id)
        Me.Controls.Add(Me.lblKys_id)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblRoom_no)
        Me.Controls.Add(Me.lblBukken_mei)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblBukken_no)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKeiyakuNyukinEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "入金入力(登録)"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents lblBukken_no As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblBukken_mei As Label
    Friend WithEvents lblRoom_no As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblKys_id As Label
    Friend WithEvents lblSeikyusaki_id As Label
    Friend WithEvents lblSeikyuhi As Label
    Friend WithEvents lblSeikyu_item As Label
    Friend WithEvents lblSeikyu_gaku As Label
    Friend WithEvents lblTax_kbn As Label
    Friend WithEvents lblTax_rate As Label
    Friend WithEvents lblTax_gaku As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtNyukin_id As TextBox
    Friend WithEvents txtNyukin_gaku As TextBox
    Friend WithEvents txtNyukinhi As NullableDateTimePicker2
    Friend WithEvents cmbNyukin_kbn As ComboBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents lblKys_mei As Label
    Friend WithEvents lblSeikyusaki_mei As Label
    Friend WithEvents txtNyukin_seq As TextBox
    Friend WithEvents Label30 As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents txtSeikyu_id As TextBox
    Friend WithEvents txtSeikyu_seq As TextBox
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents lblNyukin_End_gaku As Label
    Friend WithEvents lblMishu_gaku As Label
    Friend WithEvents txtKeiyaku_id As TextBox
    Friend WithEvents lblSeikyu_item_mei As Label
    Friend WithEvents txtNyukin_gaku_pre As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents lblSeikyutsuki As Label
    Friend WithEvents txtKyseq As TextBox
    Friend WithEvents txtBukken_id As TextBox
    Friend WithEvents txtRoom_id As TextBox
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents txtSURPLUS_ID As TextBox
    Friend WithEvents cmbSurplus As ComboBox
    Friend WithEvents Label7 As Label
End Class
