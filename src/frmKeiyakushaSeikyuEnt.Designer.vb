<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKeiyakushaSeikyuEnt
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
        Me.txtSEIKYU_ID = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSEIKYU_MONTH = New REMS.NullableDateTimePicker2()
        Me.txtSEIKYU_DATE = New REMS.NullableDateTimePicker2()
        Me.txtSEIKYUSAKI_ID = New System.Windows.Forms.TextBox()
        Me.cmbNyukinItem = New System.Windows.Forms.ComboBox()
        Me.txtSEIKYU_GAKU = New System.Windows.Forms.TextBox()
        Me.cmbTaxKbn = New System.Windows.Forms.ComboBox()
        Me.cmbTaxRate = New System.Windows.Forms.ComboBox()
        Me.txtTAX_GAKU = New System.Windows.Forms.TextBox()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.cmbSeikyushoHakkoFlg = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.btnSeikyusakiSearch = New System.Windows.Forms.Button()
        Me.btnKeiyakuSearch = New System.Windows.Forms.Button()
        Me.lblSEIKYUSAKI_MEI = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtNYUKIN_FLG = New System.Windows.Forms.TextBox()
        Me.lblNYUKIN_FLG = New System.Windows.Forms.Label()
        Me.lblNYUKIN_GAKU_TOTAL = New System.Windows.Forms.Label()
        Me.lblMisyu_gaku = New System.Windows.Forms.Label()
        Me.txtKy_seq = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.cmbNyukin_KBN = New System.Windows.Forms.ComboBox()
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
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(25, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(588, 22)
        Me.Label2.TabIndex = 108
        Me.Label2.Text = "請求情報"
        '
        'txtSEIKYU_ID
        '
        Me.txtSEIKYU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_ID.Location = New System.Drawing.Point(176, 91)
        Me.txtSEIKYU_ID.MaxLength = 9
        Me.txtSEIKYU_ID.Name = "txtSEIKYU_ID"
        Me.txtSEIKYU_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSEIKYU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYU_ID.TabIndex = 0
        Me.txtSEIKYU_ID.TabStop = False
        Me.txtSEIKYU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 91)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "請求ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtSEIKYU_MONTH
        '
        Me.txtSEIKYU_MONTH.CustomFormat = "yyyy/MM"
        Me.txtSEIKYU_MONTH.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_MONTH.Location = New System.Drawing.Point(176, 123)
        Me.txtSEIKYU_MONTH.Name = "txtSEIKYU_MONTH"
        Me.txtSEIKYU_MONTH.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_MONTH.TabIndex = 1
        Me.txtSEIKYU_MONTH.Value = New Date(2022, 8, 1, 0, 0, 0, 0)
        '
        'txtSEIKYU_DATE
        '
        Me.txtSEIKYU_DATE.CustomFormat = "yyyy/MM/dd"
        Me.txtSEIKYU_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtSEIKYU_DATE.Location = New System.Drawing.Point(176, 155)
        Me.txtSEIKYU_DATE.Name = "txtSEIKYU_DATE"
        Me.txtSEIKYU_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtSEIKYU_DATE.TabIndex = 2
        Me.txtSEIKYU_DATE.Value = Nothing
        '
        'txtSEIKYUSAKI_ID
        '
        Me.txtSEIKYUSAKI_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYUSAKI_ID.Location = New System.Drawing.Point(176, 187)
        Me.txtSEIKYUSAKI_ID.MaxLength = 9
        Me.txtSEIKYUSAKI_ID.Name = "txtSEIKYUSAKI_ID"
        Me.txtSEIKYUSAKI_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSEIKYUSAKI_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYUSAKI_ID.TabIndex = 3
        Me.txtSEIKYUSAKI_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbNyukinItem
        '
        Me.cmbNyukinItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukinItem.FormattingEnabled = True
        Me.cmbNyukinItem.Location = New System.Drawing.Point(176, 219)
        Me.cmbNyukinItem.Name = "cmbNyukinItem"
        Me.cmbNyukinItem.Size = New System.Drawing.Size(190, 28)
        Me.cmbNyukinItem.TabIndex = 5
        '
        'txtSEIKYU_GAKU
        '
        Me.txtSEIKYU_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSEIKYU_GAKU.Location = New System.Drawing.Point(176, 252)
        Me.txtSEIKYU_GAKU.MaxLength = 9
        Me.txtSEIKYU_GAKU.Name = "txtSEIKYU_GAKU"
        Me.txtSEIKYU_GAKU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtSEIKYU_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtSEIKYU_GAKU.TabIndex = 6
        Me.txtSEIKYU_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbTaxKbn
        '
        Me.cmbTaxKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaxKbn.FormattingEnabled = True
        Me.cmbTaxKbn.Location = New System.Drawing.Point(176, 284)
        Me.cmbTaxKbn.Name = "cmbTaxKbn"
        Me.cmbTaxKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbTaxKbn.TabIndex = 7
        '
        'cmbTaxRate
        '
        Me.cmbTaxRate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaxRate.FormattingEnabled = True
        Me.cmbTaxRate.Location = New System.Drawing.Point(176, 317)
        Me.cmbTaxRate.Name = "cmbTaxRate"
        Me.cmbTaxRate.Size = New System.Drawing.Size(133, 28)
        Me.cmbTaxRate.TabIndex = 8
        '
        'txtTAX_GAKU
        '
        Me.txtTAX_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTAX_GAKU.Location = New System.Drawing.Point(176, 350)
        Me.txtTAX_GAKU.MaxLength = 9
        Me.txtTAX_GAKU.Name = "txtTAX_GAKU"
        Me.txtTAX_GAKU.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtTAX_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtTAX_GAKU.TabIndex = 9
        Me.txtTAX_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(176, 382)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 10
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbSeikyushoHakkoFlg
        '
        Me.cmbSeikyushoHakkoFlg.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbSeikyushoHakkoFlg.FormattingEnabled = True
        Me.cmbSeikyushoHakkoFlg.Location = New System.Drawing.Point(176, 414)
        Me.cmbSeikyushoHakkoFlg.Name = "cmbSeikyushoHakkoFlg"
        Me.cmbSeikyushoHakkoFlg.Size = New System.Drawing.Size(133, 28)
        Me.cmbSeikyushoHakkoFlg.TabIndex = 12
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.SeaGreen
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(25, 482)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(588, 22)
        Me.Label3.TabIndex = 121
        Me.Label3.Text = "入金情報"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 414)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(113, 28)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "請求書発行フラグ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnSeikyusakiSearch
        '
        Me.btnSeikyusakiSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnSeikyusakiSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnSeikyusakiSearch.Location = New System.Drawing.Point(282, 187)
        Me.btnSeikyusakiSearch.Name = "btnSeikyusakiSearch"
        Me.btnSeikyusakiSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnSeikyusakiSearch.TabIndex = 4
        Me.btnSeikyusakiSearch.Text = "🔍"
        Me.btnSeikyusakiSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSeikyusakiSearch.UseVisualStyleBackColor = True
        '
        'btnKeiyakuSearch
        '
        Me.btnKeiyakuSearch.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakuSearch.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakuSearch.Location = New System.Drawing.Point(282, 382)
        Me.btnKeiyakuSearch.Name = "btnKeiyakuSearch"
        Me.btnKeiyakuSearch.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakuSearch.TabIndex = 11
        Me.btnKeiyakuSearch.Text = "🔍"
        Me.btnKeiyakuSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakuSearch.UseVisualStyleBackColor = True
        '
        'lblSEIKYUSAKI_MEI
        '
        Me.lblSEIKYUSAKI_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSEIKYUSAKI_MEI.Location = New System.Drawing.Point(315, 187)
        Me.lblSEIKYUSAKI_MEI.Name = "lblSEIKYUSAKI_MEI"
        Me.lblSEIKYUSAKI_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblSEIKYUSAKI_MEI.Size = New System.Drawing.Size(298, 27)
        Me.lblSEIKYUSAKI_MEI.TabIndex = 4
        Me.lblSEIKYUSAKI_MEI.Text = "請求先名"
        Me.lblSEIKYUSAKI_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 123)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(48, 27)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "家賃月"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 155)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 2
        Me.Label7.Text = "請求締日"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 187)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(63, 27)
        Me.Label8.TabIndex = 3
        Me.Label8.Text = "請求先ID"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 219)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(61, 28)
        Me.Label9.TabIndex = 5
        Me.Label9.Text = "入金項目"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(25, 252)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(48, 27)
        Me.Label10.TabIndex = 6
        Me.Label10.Text = "請求額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(25, 284)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 28)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "税区分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(25, 317)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 28)
        Me.Label12.TabIndex = 8
        Me.Label12.Text = "税率"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(25, 350)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 27)
        Me.Label13.TabIndex = 9
        Me.Label13.Text = "税額"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(25, 382)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(50, 27)
        Me.Label14.TabIndex = 10
        Me.Label14.Text = "契約ID"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(25, 508)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(74, 27)
        Me.Label15.TabIndex = 12
        Me.Label15.Text = "入金フラグ"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(25, 539)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(74, 27)
        Me.Label16.TabIndex = 13
        Me.Label16.Text = "入金合計額"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(25, 570)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(48, 27)
        Me.Label17.TabIndex = 14
        Me.Label17.Text = "未収額"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(533, 382)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtOWNER_ID.Size = New System.Drawing.Size(80, 27)
        Me.txtOWNER_ID.TabIndex = 127
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtOWNER_ID.Visible = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(419, 385)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(101, 20)
        Me.Label5.TabIndex = 128
        Me.Label5.Text = "家主ID(非表示)"
        Me.Label5.Visible = False
        '
        'txtNYUKIN_FLG
        '
        Me.txtNYUKIN_FLG.Enabled = False
        Me.txtNYUKIN_FLG.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNYUKIN_FLG.Location = New System.Drawing.Point(282, 508)
        Me.txtNYUKIN_FLG.MaxLength = 9
        Me.txtNYUKIN_FLG.Name = "txtNYUKIN_FLG"
        Me.txtNYUKIN_FLG.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtNYUKIN_FLG.Size = New System.Drawing.Size(48, 27)
        Me.txtNYUKIN_FLG.TabIndex = 130
        Me.txtNYUKIN_FLG.TabStop = False
        Me.txtNYUKIN_FLG.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNYUKIN_FLG.Visible = False
        '
        'lblNYUKIN_FLG
        '
        Me.lblNYUKIN_FLG.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNYUKIN_FLG.Location = New System.Drawing.Point(176, 508)
        Me.lblNYUKIN_FLG.Name = "lblNYUKIN_FLG"
        Me.lblNYUKIN_FLG.Size = New System.Drawing.Size(100, 27)
        Me.lblNYUKIN_FLG.TabIndex = 131
        Me.lblNYUKIN_FLG.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNYUKIN_GAKU_TOTAL
        '
        Me.lblNYUKIN_GAKU_TOTAL.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNYUKIN_GAKU_TOTAL.Location = New System.Drawing.Point(176, 539)
        Me.lblNYUKIN_GAKU_TOTAL.Name = "lblNYUKIN_GAKU_TOTAL"
        Me.lblNYUKIN_GAKU_TOTAL.Size = New System.Drawing.Size(100, 27)
        Me.lblNYUKIN_GAKU_TOTAL.TabIndex = 132
        Me.lblNYUKIN_GAKU_TOTAL.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblMisyu_gaku
        '
        Me.lblMisyu_gaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblMisyu_gaku.Location = New System.Drawing.Point(176, 570)
        Me.lblMisyu_gaku.Name = "lblMisyu_gaku"
        Me.lblMisyu_gaku.Size = New System.Drawing.Size(100, 27)
        Me.lblMisyu_gaku.TabIndex = 133
        Me.lblMisyu_gaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKy_seq
        '
        Me.txtKy_seq.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKy_seq.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKy_seq.Location = New System.Drawing.Point(312, 383)
        Me.txtKy_seq.Margin = New System.Windows.Forms.Padding(0)
        Me.txtKy_seq.MaxLength = 9
        Me.txtKy_seq.Name = "txtKy_seq"
        Me.txtKy_seq.Size = New System.Drawing.Size(89, 25)
        Me.txtKy_seq.TabIndex = 11
        Me.txtKy_seq.Visible = False
        '
        'Label18
        '
        Me.Label18.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label18.Location = New System.Drawing.Point(25, 451)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(63, 25)
        Me.Label18.TabIndex = 134
        Me.Label18.Text = "入金区分"
        '
        'cmbNyukin_KBN
        '
        Me.cmbNyukin_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNyukin_KBN.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.cmbNyukin_KBN.FormattingEnabled = True
        Me.cmbNyukin_KBN.Location = New System.Drawing.Point(176, 448)
        Me.cmbNyukin_KBN.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.cmbNyukin_KBN.Name = "cmbNyukin_KBN"
        Me.cmbNyukin_KBN.Size = New System.Drawing.Size(121, 26)
        Me.cmbNyukin_KBN.TabIndex = 135
        '
        'frmKeiyakushaSeikyuEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(634, 631)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.cmbNyukin_KBN)
        Me.Controls.Add(Me.txtKy_seq)
        Me.Controls.Add(Me.lblMisyu_gaku)
        Me.Controls.Add(Me.lblNYUKIN_GAKU_TOTAL)
        Me.Controls.Add(Me.lblNYUKIN_FLG)
        Me.Controls.Add(Me.txtNYUKIN_FLG)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.Label17)
        Me.Controls.Add(Me.Label16)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblSEIKYUSAKI_MEI)
        Me.Controls.Add(Me.btnKeiyakuSearch)
        Me.Controls.Add(Me.btnSeikyusakiSearch)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbSeikyushoHakkoFlg)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.txtTAX_GAKU)
        Me.Controls.Add(Me.cmbTaxRate)
        Me.Controls.Add(Me.cmbTaxKbn)
        Me.Controls.Add(Me.txtSEIKYU_GAKU)
        Me.Controls.Add(Me.cmbNyukinItem)
        Me.Controls.Add(Me.txtSEIKYUSAKI_ID)
        Me.Controls.Add(Me.txtSEIKYU_DATE)
        Me.Controls.Add(Me.txtSEIKYU_MONTH)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtSEIKYU_ID)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmKeiyakushaSeikyuEnt"
        Me.Text = "個別請求登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label2 As Label
    Friend WithEvents txtSEIKYU_ID As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtSEIKYU_MONTH As NullableDateTimePicker2
    Friend WithEvents txtSEIKYU_DATE As NullableDateTimePicker2
    Friend WithEvents txtSEIKYUSAKI_ID As TextBox
    Friend WithEvents cmbNyukinItem As ComboBox
    Friend WithEvents txtSEIKYU_GAKU As TextBox
    Friend WithEvents cmbTaxKbn As ComboBox
    Friend WithEvents cmbTaxRate As ComboBox
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents cmbSeikyushoHakkoFlg As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents btnSeikyusakiSearch As Button
    Friend WithEvents btnKeiyakuSearch As Button
    Friend WithEvents lblSEIKYUSAKI_MEI As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents txtOWNER_ID As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtNYUKIN_FLG As TextBox
    Friend WithEvents lblNYUKIN_FLG As Label
    Friend WithEvents lblNYUKIN_GAKU_TOTAL As Label
    Friend WithEvents lblMisyu_gaku As Label
    Friend WithEvents txtKy_seq As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents cmbNyukin_KBN As ComboBox
End Class
