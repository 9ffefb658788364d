<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmYanushiSeikyuEnt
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
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtOWNER_SEIKYU_ID = New System.Windows.Forms.TextBox()
        Me.grpSEIKYU_KBN = New System.Windows.Forms.GroupBox()
        Me.optGYOSHA = New System.Windows.Forms.RadioButton()
        Me.optYANUSHI = New System.Windows.Forms.RadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
        Me.btnSEIKYUSAKI = New System.Windows.Forms.Button()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSEIKYUSAKI_MEI = New System.Windows.Forms.Label()
        Me.txtSEIKYU_GAKU = New System.Windows.Forms.TextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtTAX_GAKU = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtSEIKYU_DATE = New REMS.NullableDateTimePicker2()
        Me.txtSEIKYU_MONTH = New REMS.NullableDateTimePicker2()
        Me.cmbNYUKIN_ITEM = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbTAX_KBN = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbTAX_RATE = New System.Windows.Forms.ComboBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.cmbSEIKYUSHO_HAKKO_FLG = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.btnKEIYAKU = New System.Windows.Forms.Button()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtNYUKIN_FLG = New System.Windows.Forms.TextBox()
        Me.txtNYUKIN_GAKU_TOTAL = New System.Windows.Forms.TextBox()
        Me.txtMISYU_GAKU = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.txtKy_seq = New System.Windows.Forms.TextBox()
        Me.grpSEIKYU_KBN.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(387, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 13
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
        Me.btnEnd.Location = New System.Drawing.Point(508, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 14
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
        Me.Label2.Size = New System.Drawing.Size(588, 22)
        Me.Label2.TabIndex = 106
        Me.Label2.Text = "請求情報"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.SeaGreen
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(25, 487)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(588, 22)
        Me.Label1.TabIndex = 107
        Me.Label1.Text = "入金情報"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 90)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 27)
        Me.Label3.TabIndex = 1
        Me.Label3.Text = "家主請求ID"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_SEIKYU_ID
        '
        Me.txtOWNER_SEIKYU_ID.Enabled = False
        Me.txtOWNER_SEIKYU_ID.Location = New System.Drawing.Point(165, 90)
        Me.txtOWNER_SEIKYU_ID.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.txtOWNER_SEIKYU_ID.MaxLength = 9
        Me.txtOWNER_SEIKYU_ID.Name = "txtOWNER_SEIKYU_ID"
        Me.txtOWNER_SEIKYU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_SEIKYU_ID.TabIndex = 1
        Me.txtOWNER_SEIKYU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'grpSEIKYU_KBN
        '
        Me.grpSEIKYU_KBN.Controls.Add(Me.optGYOSHA)
        Me.grpSEIKYU_KBN.Controls.Add(Me.optYANUSHI)
        Me.grpSEIKYU_KBN.Location = New System.Drawing.Point(165, 112)
        Me.grpSEIKYU_KBN.Margin = New System.Windows.Forms.Padding(0)
        Me.grpSEIKYU_KBN.Name = "grpSEIKYU_KBN"
        Me.grpSEIKYU_KBN.Size = New System.Drawing.Size(161, 37)
        Me.grpSEIKYU_KBN.TabIndex = 0
        Me.grpSEIKYU_KBN.TabStop = False
        '
        'optGYOSHA
        '
        Me.optGYOSHA.AutoSize = True
        Me.optGYOSHA.Location = New System.Drawing.Point(97, 11)
        Me.optGYOSHA.Name = "optGYOSHA"
        Me.optGYOSHA.Size = New System.Drawing.Size(53, 24)
        Me.optGYOSHA.TabIndex = 1
        Me.optGYOSHA.TabStop = True
        Me.optGYOSHA.Text = "業者"
        Me.optGYOSHA.UseVisualStyleBackColor = True
        '
        'optYANUSHI
        '
        Me.optYANUSHI.AutoSize = True
        Me.optYANUSHI.Checked = True
        Me.optYANUSHI.Location = New System.Drawing.Point(6, 11)
        Me.optYANUSHI.Name = "optYANUSHI"
        Me.optYANUSHI.Size = New System.Drawing.Size(53, 24)
        Me.optYANUSHI.TabIndex = 0
        Me.optYANUSHI.TabStop = True
        Me.optYANUSHI.Text = "家主"
        Me.optYANUSHI.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 122)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(61, 27)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "請求区分"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYUSAKI_ID
        '
        Me.txtSEIKYUSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(165, 154)
        Me.txtSEIKYUSAKI_ID.MaxLength = 9
        Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYUSAKI_ID.TabIndex = 1
        Me.txtSEIKYUSAKI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnSEIKYUSAKI
        '
        Me.btnSEIKYUSAKI.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSEIKYUSAKI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSEIKYUSAKI.Location = New System.Drawing.Point(271, 154)
        Me.btnSEIKYUSAKI.Name = "btnSEIKYUSAKI"
        Me.btnSEIKYUSAKI.Size = New System.Drawing.Size(27, 27)
        Me.btnSEIKYUSAKI.TabIndex = 2
        Me.btnSEIKYUSAKI.Text = "🔍"
        Me.btnSEIKYUSAKI.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSEIKYUSAKI.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 154)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(63, 27)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "請求先ID"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSEIKYUSAKI_MEI
        '
        Me.lblSEIKYUSAKI_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSEIKYUSAKI_MEI.Location = New System.Drawing.Point(303, 154)
        Me.lblSEIKYUSAKI_MEI.Name = "lblSEIKYUSAKI_MEI"
        Me.lblSEIKYUSAKI_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSEIKYUSAKI_MEI.Size = New System.Drawing.Size(310, 27)
        Me.lblSEIKYUSAKI_MEI.TabIndex = 2
        Me.lblSEIKYUSAKI_MEI.Text = "請求先名"
        '
        'txtSEIKYU_GAKU
        '
        Me.txtSEIKYU_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_GAKU.Location = New System.Drawing.Point(165, 283)
        Me.txtSEIKYU_GAKU.MaxLength = 9
        Me.txtSEIKYU_GAKU.Name = "txtSEIKYU_GAKU"
        Me.txtSEIKYU_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYU_GAKU.TabIndex = 6
        Me.txtSEIKYU_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 186)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(48, 27)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "家賃月"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTAX_GAKU
        '
        Me.txtTAX_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTAX_GAKU.Location = New System.Drawing.Point(165, 381)
        Me.txtTAX_GAKU.MaxLength = 9
        Me.txtTAX_GAKU.Name = "txtTAX_GAKU"
        Me.txtTAX_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtTAX_GAKU.TabIndex = 9
        Me.txtTAX_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 218)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(61, 27)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "請求締日"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYU_DATE
        '
        Me.txtSEIKYU_DATE.CustomFormat = "yyyy/MM/dd"
        Me.txtSEIKYU_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_DATE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_DATE.Location = New System.Drawing.Point(165, 218)
        Me.txtSEIKYU_DATE.Name = "txtSEIKYU_DATE"
        Me.txtSEIKYU_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_DATE.TabIndex = 4
        Me.txtSEIKYU_DATE.Value = Nothing
        '
        'txtSEIKYU_MONTH
        '
        Me.txtSEIKYU_MONTH.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH.Location = New System.Drawing.Point(165, 186)
        Me.txtSEIKYU_MONTH.Name = "txtSEIKYU_MONTH"
        Me.txtSEIKYU_MONTH.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_MONTH.TabIndex = 3
        Me.txtSEIKYU_MONTH.Value = Nothing
        '
        'cmbNYUKIN_ITEM
        '
        Me.cmbNYUKIN_ITEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNYUKIN_ITEM.FormattingEnabled = True
        Me.cmbNYUKIN_ITEM.Location = New System.Drawing.Point(165, 250)
        Me.cmbNYUKIN_ITEM.Name = "cmbNYUKIN_ITEM"
        Me.cmbNYUKIN_ITEM.Size = New System.Drawing.Size(200, 28)
        Me.cmbNYUKIN_ITEM.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 250)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 28)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "入金項目"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(25, 283)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 27)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "請求額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTAX_KBN
        '
        Me.cmbTAX_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_KBN.FormattingEnabled = True
        Me.cmbTAX_KBN.Location = New System.Drawing.Point(165, 315)
        Me.cmbTAX_KBN.Name = "cmbTAX_KBN"
        Me.cmbTAX_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbTAX_KBN.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(25, 315)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 28)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "税区分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTAX_RATE
        '
        Me.cmbTAX_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_RATE.FormattingEnabled = True
        Me.cmbTAX_RATE.Location = New System.Drawing.Point(165, 348)
        Me.cmbTAX_RATE.Name = "cmbTAX_RATE"
        Me.cmbTAX_RATE.Size = New System.Drawing.Size(133, 28)
        Me.cmbTAX_RATE.TabIndex = 8
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(25, 348)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 28)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "税率"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(25, 381)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 27)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "税額"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbSEIKYUSHO_HAKKO_FLG
        '
        Me.cmbSEIKYUSHO_HAKKO_FLG.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSEIKYUSHO_HAKKO_FLG.FormattingEnabled = True
        Me.cmbSEIKYUSHO_HAKKO_FLG.Location = New System.Drawing.Point(165, 413)
        Me.cmbSEIKYUSHO_HAKKO_FLG.Name = "cmbSEIKYUSHO_HAKKO_FLG"
        Me.cmbSEIKYUSHO_HAKKO_FLG.Size = New System.Drawing.Size(133, 28)
        Me.cmbSEIKYUSHO_HAKKO_FLG.TabIndex = 10
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(25, 413)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(113, 28)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "請求書発行フラグ"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(165, 446)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 11
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKEIYAKU
        '
        Me.btnKEIYAKU.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKEIYAKU.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKEIYAKU.Location = New System.Drawing.Point(271, 446)
        Me.btnKEIYAKU.Name = "btnKEIYAKU"
        Me.btnKEIYAKU.Size = New System.Drawing.Size(27, 27)
        Me.btnKEIYAKU.TabIndex = 12
        Me.btnKEIYAKU.Text = "🔍"
        Me.btnKEIYAKU.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKEIYAKU.UseVisualStyleBackColor = True
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(25, 446)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(50, 27)
        Me.Label15.TabIndex = 11
        Me.Label15.Text = "契約ID"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNYUKIN_FLG
        '
        Me.txtNYUKIN_FLG.Enabled = False
        Me.txtNYUKIN_FLG.Location = New System.Drawing.Point(165, 513)
        Me.txtNYUKIN_FLG.MaxLength = 4
        Me.txtNYUKIN_FLG.Name = "txtNYUKIN_FLG"
        Me.txtNYUKIN_FLG.Size = New System.Drawing.Size(100, 27)
        Me.txtNYUKIN_FLG.TabIndex = 14
        Me.txtNYUKIN_FLG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtNYUKIN_GAKU_TOTAL
        '
        Me.txtNYUKIN_GAKU_TOTAL.Enabled = False
        Me.txtNYUKIN_GAKU_TOTAL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNYUKIN_GAKU_TOTAL.Location = New System.Drawing.Point(165, 545)
        Me.txtNYUKIN_GAKU_TOTAL.MaxLength = 9
        Me.txtNYUKIN_GAKU_TOTAL.Name = "txtNYUKIN_GAKU_TOTAL"
        Me.txtNYUKIN_GAKU_TOTAL.Size = New System.Drawing.Size(100, 27)
        Me.txtNYUKIN_GAKU_TOTAL.TabIndex = 15
        Me.txtNYUKIN_GAKU_TOTAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtMISYU_GAKU
        '
        Me.txtMISYU_GAKU.Enabled = False
        Me.txtMISYU_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMISYU_GAKU.Location = New System.Drawing.Point(165, 577)
        Me.txtMISYU_GAKU.MaxLength = 9
        Me.txtMISYU_GAKU.Name = "txtMISYU_GAKU"
        Me.txtMISYU_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtMISYU_GAKU.TabIndex = 16
        Me.txtMISYU_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(25, 513)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 27)
        Me.Label16.TabIndex = 14
        Me.Label16.Text = "入金フラグ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(25, 545)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 27)
        Me.Label17.TabIndex = 15
        Me.Label17.Text = "入金合計額"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(25, 577)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 27)
        Me.Label18.TabIndex = 16
        Me.Label18.Text = "未収額"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKy_seq
        '
        Me.txtKy_seq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKy_seq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKy_seq.Location = New System.Drawing.Point(268, 90)
        Me.txtKy_seq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKy_seq.MaxLength = 9
        Me.txtKy_seq.Name = "txtKy_seq"
        Me.txtKy_seq.Size = New System.Drawing.Size(89, 25)
        Me.txtKy_seq.TabIndex = 135
        Me.txtKy_seq.Visible = False
        '
        'frmYanushiSeikyuEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(634, 621)
        Me.Controls.Add(Me.txtKy_seq)
        Me.Controls.Add(Me.txtOWNER_SEIKYU_ID)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.txtMISYU_GAKU)
        Me.Controls.Add(Me.txtNYUKIN_GAKU_TOTAL)
        Me.Controls.Add(Me.txtNYUKIN_FLG)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.btnKEIYAKU)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.cmbSEIKYUSHO_HAKKO_FLG)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.cmbTAX_RATE)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.cmbTAX_KBN)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.cmbNYUKIN_ITEM)
        Me.Controls.Add(Me.txtSEIKYU_MONTH)
        Me.Controls.Add(Me.txtSEIKYU_DATE)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtTAX_GAKU)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtSEIKYU_GAKU)
        Me.Controls.Add(Me.lblSEIKYUSAKI_MEI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnSEIKYUSAKI)
        Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.grpSEIKYU_KBN)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmYanushiSeikyuEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "家主請求登録"
        Me.grpSEIKYU_KBN.ResumeLayout(False)
        Me.grpSEIKYU_KBN.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtOWNER_SEIKYU_ID As TextBox
    Friend WithEvents grpSEIKYU_KBN As GroupBox
    Friend WithEvents optGYOSHA As RadioButton
    Friend WithEvents optYANUSHI As RadioButton
    Friend WithEvents Label4 As Label
    Friend WithEvents txtSEIKYUSAKI_ID As TextBox
    Friend WithEvents btnSEIKYUSAKI As Button
    Friend WithEvents Label5 As Label
    Friend WithEvents lblSEIKYUSAKI_MEI As Label
    Friend WithEvents txtSEIKYU_GAKU As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtSEIKYU_DATE As NullableDateTimePicker2
    Friend WithEvents txtSEIKYU_MONTH As NullableDateTimePicker2
    Friend WithEvents cmbNYUKIN_ITEM As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents cmbTAX_KBN As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbTAX_RATE As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbSEIKYUSHO_HAKKO_FLG As ComboBox
    Friend WithEvents Label14 As Label
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents btnKEIYAKU As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents txtNYUKIN_FLG As TextBox
    Friend WithEvents txtNYUKIN_GAKU_TOTAL As TextBox
    Friend WithEvents txtMISYU_GAKU As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents txtKy_seq As TextBox
End Class
