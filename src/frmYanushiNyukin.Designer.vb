<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmYanushiNyukin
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
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNyukinHi = New REMS.NullableDateTimePicker2()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.cmbNyukin_KBN = New System.Windows.Forms.ComboBox()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtNyukin_Gaku = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.lblSeikyu_item = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNyukin_End_gaku = New System.Windows.Forms.Label()
        Me.lblSeikyusaki_mei = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblTax_gaku = New System.Windows.Forms.Label()
        Me.lblTax_rate = New System.Windows.Forms.Label()
        Me.lblTax_kbn = New System.Windows.Forms.Label()
        Me.lblSeikyu_gaku = New System.Windows.Forms.Label()
        Me.lblSeikyu_item_mei = New System.Windows.Forms.Label()
        Me.lblSeikyuhi = New System.Windows.Forms.Label()
        Me.lblSeikyusaki_id = New System.Windows.Forms.Label()
        Me.lblSeikyu_kbn = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblRoom_no = New System.Windows.Forms.Label()
        Me.lblBukken_mei = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblBukken_no = New System.Windows.Forms.Label()
        Me.txtKeiyaku_id = New System.Windows.Forms.TextBox()
        Me.txtUpdateTime = New System.Windows.Forms.TextBox()
        Me.txtSeikyu_seq = New System.Windows.Forms.TextBox()
        Me.txtSeikyu_id = New System.Windows.Forms.TextBox()
        Me.txtNyukin_gaku_pre = New System.Windows.Forms.TextBox()
        Me.lblMishu_gaku = New System.Windows.Forms.Label()
        Me.Label31 = New System.Windows.Forms.Label()
        Me.txtNyukin_id = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.lblSeikyutsuki = New System.Windows.Forms.Label()
        Me.txtKy_seq = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(287, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 3
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(408, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SeaGreen
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(488, 22)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "請求情報"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.SeaGreen
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(25, 444)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(488, 22)
        Me.Label1.TabIndex = 32
        Me.Label1.Text = "入金情報"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(25, 471)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 27)
        Me.Label15.TabIndex = 33
        Me.Label15.Text = "入金ID"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukinHi
        '
        Me.txtNyukinHi.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtNyukinHi.Location = New System.Drawing.Point(117, 535)
        Me.txtNyukinHi.Name = "txtNyukinHi"
        Me.txtNyukinHi.Size = New System.Drawing.Size(133, 27)
        Me.txtNyukinHi.TabIndex = 1
        Me.txtNyukinHi.Value = Nothing
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(25, 535)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(48, 27)
        Me.Label16.TabIndex = 1
        Me.Label16.Text = "入金日"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbNyukin_KBN
        '
        Me.cmbNyukin_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_KBN.FormattingEnabled = True
        Me.cmbNyukin_KBN.Location = New System.Drawing.Point(117, 567)
        Me.cmbNyukin_KBN.Name = "cmbNyukin_KBN"
        Me.cmbNyukin_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbNyukin_KBN.TabIndex = 2
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(25, 567)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(61, 28)
        Me.Label17.TabIndex = 2
        Me.Label17.Text = "入金区分"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukin_Gaku
        '
        Me.txtNyukin_Gaku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNyukin_Gaku.Location = New System.Drawing.Point(117, 503)
        Me.txtNyukin_Gaku.MaxLength = 9
        Me.txtNyukin_Gaku.Name = "txtNyukin_Gaku"
        Me.txtNyukin_Gaku.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNyukin_Gaku.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_Gaku.TabIndex = 0
        Me.txtNyukin_Gaku.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(25, 503)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 27)
        Me.Label18.TabIndex = 0
        Me.Label18.Text = "入金額"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu_item
        '
        Me.lblSeikyu_item.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_item.Location = New System.Drawing.Point(303, 284)
        Me.lblSeikyu_item.Name = "lblSeikyu_item"
        Me.lblSeikyu_item.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_item.Size = New System.Drawing.Size(150, 27)
        Me.lblSeikyu_item.TabIndex = 21
        Me.lblSeikyu_item.Text = "1010"
        Me.lblSeikyu_item.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSeikyu_item.Visible = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(303, 412)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 27)
        Me.Label3.TabIndex = 30
        Me.Label3.Text = "入金済金額"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNyukin_End_gaku
        '
        Me.lblNyukin_End_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNyukin_End_gaku.Location = New System.Drawing.Point(413, 412)
        Me.lblNyukin_End_gaku.Name = "lblNyukin_End_gaku"
        Me.lblNyukin_End_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblNyukin_End_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblNyukin_End_gaku.TabIndex = 31
        Me.lblNyukin_End_gaku.Text = "10,000"
        Me.lblNyukin_End_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeikyusaki_mei
        '
        Me.lblSeikyusaki_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki_mei.Location = New System.Drawing.Point(223, 187)
        Me.lblSeikyusaki_mei.Name = "lblSeikyusaki_mei"
        Me.lblSeikyusaki_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki_mei.Size = New System.Drawing.Size(290, 27)
        Me.lblSeikyusaki_mei.TabIndex = 16
        Me.lblSeikyusaki_mei.Text = "請求者名"
        Me.lblSeikyusaki_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label23
        '
        Me.Label23.Location = New System.Drawing.Point(25, 412)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(35, 27)
        Me.Label23.TabIndex = 28
        Me.Label23.Text = "税額"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label22
        '
        Me.Label22.Location = New System.Drawing.Point(25, 380)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(35, 27)
        Me.Label22.TabIndex = 26
        Me.Label22.Text = "税率"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label21
        '
        Me.Label21.Location = New System.Drawing.Point(25, 348)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(48, 27)
        Me.Label21.TabIndex = 24
        Me.Label21.Text = "税区分"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label20
        '
        Me.Label20.Location = New System.Drawing.Point(25, 316)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(48, 27)
        Me.Label20.TabIndex = 22
        Me.Label20.Text = "請求額"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(25, 284)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(61, 27)
        Me.Label19.TabIndex = 19
        Me.Label19.Text = "請求項目"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 252)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 27)
        Me.Label4.TabIndex = 17
        Me.Label4.Text = "請求締日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 187)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 27)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "請求先ID"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 155)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 27)
        Me.Label6.TabIndex = 12
        Me.Label6.Text = "請求区分"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTax_gaku
        '
        Me.lblTax_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_gaku.Location = New System.Drawing.Point(117, 412)
        Me.lblTax_gaku.Name = "lblTax_gaku"
        Me.lblTax_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_gaku.TabIndex = 29
        Me.lblTax_gaku.Text = "税額"
        Me.lblTax_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax_rate
        '
        Me.lblTax_rate.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_rate.Location = New System.Drawing.Point(117, 380)
        Me.lblTax_rate.Name = "lblTax_rate"
        Me.lblTax_rate.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_rate.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_rate.TabIndex = 27
        Me.lblTax_rate.Text = "税率"
        Me.lblTax_rate.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTax_kbn
        '
        Me.lblTax_kbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTax_kbn.Location = New System.Drawing.Point(117, 348)
        Me.lblTax_kbn.Name = "lblTax_kbn"
        Me.lblTax_kbn.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTax_kbn.Size = New System.Drawing.Size(100, 27)
        Me.lblTax_kbn.TabIndex = 25
        Me.lblTax_kbn.Text = "税区分"
        Me.lblTax_kbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu_gaku
        '
        Me.lblSeikyu_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_gaku.Location = New System.Drawing.Point(117, 316)
        Me.lblSeikyu_gaku.Name = "lblSeikyu_gaku"
        Me.lblSeikyu_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblSeikyu_gaku.TabIndex = 23
        Me.lblSeikyu_gaku.Text = "請求額"
        Me.lblSeikyu_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSeikyu_item_mei
        '
        Me.lblSeikyu_item_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_item_mei.Location = New System.Drawing.Point(117, 284)
        Me.lblSeikyu_item_mei.Name = "lblSeikyu_item_mei"
        Me.lblSeikyu_item_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_item_mei.Size = New System.Drawing.Size(180, 27)
        Me.lblSeikyu_item_mei.TabIndex = 20
        Me.lblSeikyu_item_mei.Text = "請求項目"
        Me.lblSeikyu_item_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyuhi
        '
        Me.lblSeikyuhi.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyuhi.Location = New System.Drawing.Point(117, 252)
        Me.lblSeikyuhi.Name = "lblSeikyuhi"
        Me.lblSeikyuhi.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyuhi.Size = New System.Drawing.Size(133, 27)
        Me.lblSeikyuhi.TabIndex = 18
        Me.lblSeikyuhi.Text = "請求締日"
        Me.lblSeikyuhi.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyusaki_id
        '
        Me.lblSeikyusaki_id.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyusaki_id.Location = New System.Drawing.Point(117, 187)
        Me.lblSeikyusaki_id.Name = "lblSeikyusaki_id"
        Me.lblSeikyusaki_id.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyusaki_id.Size = New System.Drawing.Size(100, 27)
        Me.lblSeikyusaki_id.TabIndex = 15
        Me.lblSeikyusaki_id.Text = "請求先ID"
        Me.lblSeikyusaki_id.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyu_kbn
        '
        Me.lblSeikyu_kbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyu_kbn.Location = New System.Drawing.Point(117, 155)
        Me.lblSeikyu_kbn.Name = "lblSeikyu_kbn"
        Me.lblSeikyu_kbn.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyu_kbn.Size = New System.Drawing.Size(100, 27)
        Me.lblSeikyu_kbn.TabIndex = 13
        Me.lblSeikyu_kbn.Text = "請求区分"
        Me.lblSeikyu_kbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 123)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 10
        Me.Label7.Text = "部屋番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblRoom_no
        '
        Me.lblRoom_no.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblRoom_no.Location = New System.Drawing.Point(117, 123)
        Me.lblRoom_no.Name = "lblRoom_no"
        Me.lblRoom_no.Padding = New System.Windows.Forms.Padding(1)
        Me.lblRoom_no.Size = New System.Drawing.Size(150, 27)
        Me.lblRoom_no.TabIndex = 11
        Me.lblRoom_no.Text = "部屋番号"
        Me.lblRoom_no.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_mei
        '
        Me.lblBukken_mei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_mei.Location = New System.Drawing.Point(223, 91)
        Me.lblBukken_mei.Name = "lblBukken_mei"
        Me.lblBukken_mei.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_mei.Size = New System.Drawing.Size(290, 27)
        Me.lblBukken_mei.TabIndex = 9
        Me.lblBukken_mei.Text = "物件名"
        Me.lblBukken_mei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 91)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 27)
        Me.Label8.TabIndex = 7
        Me.Label8.Text = "物件番号"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBukken_no
        '
        Me.lblBukken_no.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBukken_no.Location = New System.Drawing.Point(117, 91)
        Me.lblBukken_no.Name = "lblBukken_no"
        Me.lblBukken_no.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBukken_no.Size = New System.Drawing.Size(100, 27)
        Me.lblBukken_no.TabIndex = 8
        Me.lblBukken_no.Text = "物件番号"
        Me.lblBukken_no.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKeiyaku_id
        '
        Me.txtKeiyaku_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeiyaku_id.Location = New System.Drawing.Point(172, 12)
        Me.txtKeiyaku_id.MaxLength = 9
        Me.txtKeiyaku_id.Name = "txtKeiyaku_id"
        Me.txtKeiyaku_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtKeiyaku_id.Size = New System.Drawing.Size(78, 27)
        Me.txtKeiyaku_id.TabIndex = 2
        Me.txtKeiyaku_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtKeiyaku_id.Visible = False
        '
        'txtUpdateTime
        '
        Me.txtUpdateTime.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUpdateTime.Location = New System.Drawing.Point(105, 38)
        Me.txtUpdateTime.MaxLength = 9
        Me.txtUpdateTime.Name = "txtUpdateTime"
        Me.txtUpdateTime.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtUpdateTime.Size = New System.Drawing.Size(80, 27)
        Me.txtUpdateTime.TabIndex = 3
        Me.txtUpdateTime.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtUpdateTime.Visible = False
        '
        'txtSeikyu_seq
        '
        Me.txtSeikyu_seq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeikyu_seq.Location = New System.Drawing.Point(93, 12)
        Me.txtSeikyu_seq.MaxLength = 9
        Me.txtSeikyu_seq.Name = "txtSeikyu_seq"
        Me.txtSeikyu_seq.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyu_seq.Size = New System.Drawing.Size(78, 27)
        Me.txtSeikyu_seq.TabIndex = 1
        Me.txtSeikyu_seq.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSeikyu_seq.Visible = False
        '
        'txtSeikyu_id
        '
        Me.txtSeikyu_id.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSeikyu_id.Location = New System.Drawing.Point(13, 12)
        Me.txtSeikyu_id.MaxLength = 9
        Me.txtSeikyu_id.Name = "txtSeikyu_id"
        Me.txtSeikyu_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtSeikyu_id.Size = New System.Drawing.Size(79, 27)
        Me.txtSeikyu_id.TabIndex = 0
        Me.txtSeikyu_id.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtSeikyu_id.Visible = False
        '
        'txtNyukin_gaku_pre
        '
        Me.txtNyukin_gaku_pre.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNyukin_gaku_pre.Location = New System.Drawing.Point(413, 535)
        Me.txtNyukin_gaku_pre.MaxLength = 9
        Me.txtNyukin_gaku_pre.Name = "txtNyukin_gaku_pre"
        Me.txtNyukin_gaku_pre.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNyukin_gaku_pre.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_gaku_pre.TabIndex = 41
        Me.txtNyukin_gaku_pre.Visible = False
        '
        'lblMishu_gaku
        '
        Me.lblMishu_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMishu_gaku.Location = New System.Drawing.Point(413, 503)
        Me.lblMishu_gaku.Name = "lblMishu_gaku"
        Me.lblMishu_gaku.Padding = New System.Windows.Forms.Padding(1)
        Me.lblMishu_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblMishu_gaku.TabIndex = 38
        Me.lblMishu_gaku.Text = "-10,000"
        Me.lblMishu_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label31
        '
        Me.Label31.Location = New System.Drawing.Point(303, 503)
        Me.Label31.Name = "Label31"
        Me.Label31.Size = New System.Drawing.Size(48, 27)
        Me.Label31.TabIndex = 37
        Me.Label31.Text = "未収額"
        Me.Label31.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNyukin_id
        '
        Me.txtNyukin_id.BackColor = System.Drawing.SystemColors.Control
        Me.txtNyukin_id.Enabled = False
        Me.txtNyukin_id.Location = New System.Drawing.Point(117, 471)
        Me.txtNyukin_id.MaxLength = 9
        Me.txtNyukin_id.Name = "txtNyukin_id"
        Me.txtNyukin_id.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.txtNyukin_id.Size = New System.Drawing.Size(100, 27)
        Me.txtNyukin_id.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(48, 27)
        Me.Label9.TabIndex = 44
        Me.Label9.Text = "家賃月"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSeikyutsuki
        '
        Me.lblSeikyutsuki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSeikyutsuki.Location = New System.Drawing.Point(117, 219)
        Me.lblSeikyutsuki.Name = "lblSeikyutsuki"
        Me.lblSeikyutsuki.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSeikyutsuki.Size = New System.Drawing.Size(133, 27)
        Me.lblSeikyutsuki.TabIndex = 45
        Me.lblSeikyutsuki.Text = "家賃月"
        Me.lblSeikyutsuki.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKy_seq
        '
        Me.txtKy_seq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKy_seq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKy_seq.Location = New System.Drawing.Point(13, 39)
        Me.txtKy_seq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKy_seq.MaxLength = 9
        Me.txtKy_seq.Name = "txtKy_seq"
        Me.txtKy_seq.Size = New System.Drawing.Size(89, 25)
        Me.txtKy_seq.TabIndex = 48
        Me.txtKy_seq.Visible = False
        '
        'frmYanushiNyukin
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(534, 611)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.lblSeikyutsuki)
        Me.Controls.Add(Me.txtNyukin_id)
        Me.Controls.Add(Me.Label31)
        Me.Controls.Add(Me.txtNyukin_gaku_pre)
        Me.Controls.Add(Me.lblMishu_gaku)
        Me.Controls.Add(Me.txtKeiyaku_id)
        Me.Controls.Add(Me.txtUpdateTime)
        Me.Controls.Add(Me.txtSeikyu_seq)
        Me.Controls.Add(Me.txtSeikyu_id)
        Me.Controls.Add(Me.lblSeikyu_item)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.lblNyukin_End_gaku)
        Me.Controls.Add(Me.lblSeikyusaki_mei)
        Me.Controls.Add(Me.Label23)
        Me.Controls.Add(Me.Label22)
        Me.Controls.Add(Me.Label21)
        Me.Controls.Add(Me.Label20)
        Me.Controls.Add(Me.Label19)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblTax_gaku)
        Me.Controls.Add(Me.lblTax_rate)
        Me.Controls.Add(Me.lblTax_kbn)
        Me.Controls.Add(Me.lblSeikyu_gaku)
        Me.Controls.Add(Me.lblSeikyu_item_mei)
        Me.Controls.Add(Me.lblSeikyuhi)
        Me.Controls.Add(Me.lblSeikyusaki_id)
        Me.Controls.Add(Me.lblSeikyu_kbn)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.lblRoom_no)
        Me.Controls.Add(Me.lblBukken_mei)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.lblBukken_no)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.txtNyukin_Gaku)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.cmbNyukin_KBN)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtNyukinHi)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.txtKy_seq)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(4)
        Me.Name = "frmYanushiNyukin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "家主・業者入金"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents txtNyukinHi As NullableDateTimePicker2
    Friend WithEvents Label16 As Label
    Friend WithEvents cmbNyukin_KBN As ComboBox
    Friend WithEvents Label17 As Label
    Friend WithEvents txtNyukin_Gaku As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents lblSeikyu_item As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblNyukin_End_gaku As Label
    Friend WithEvents lblSeikyusaki_mei As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents lblTax_gaku As Label
    Friend WithEvents lblTax_rate As Label
    Friend WithEvents lblTax_kbn As Label
    Friend WithEvents lblSeikyu_gaku As Label
    Friend WithEvents lblSeikyu_item_mei As Label
    Friend WithEvents lblSeikyuhi As Label
    Friend WithEvents lblSeikyusaki_id As Label
    Friend WithEvents lblSeikyu_kbn As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblRoom_no As Label
    Friend WithEvents lblBukken_mei As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblBukken_no As Label
    Friend WithEvents txtKeiyaku_id As TextBox
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents txtSeikyu_seq As TextBox
    Friend WithEvents txtSeikyu_id As TextBox
    Friend WithEvents txtNyukin_gaku_pre As TextBox
    Friend WithEvents lblMishu_gaku As Label
    Friend WithEvents Label31 As Label
    Friend WithEvents txtNyukin_id As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSeikyutsuki As Label
    Friend WithEvents txtKy_seq As TextBox
End Class
