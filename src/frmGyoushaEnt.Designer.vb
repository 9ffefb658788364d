<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGyoushaEnt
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabBase = New System.Windows.Forms.TabPage()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.txtMOBILE_MAIL = New System.Windows.Forms.TextBox()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.txtMAIL = New System.Windows.Forms.TextBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMOBILE2 = New System.Windows.Forms.TextBox()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.txtMOBILE1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtTANTO_KANA = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtTANTO_MEI = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbKANREN_GYS_KEISHO = New System.Windows.Forms.ComboBox()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbP_TEL_KBN = New System.Windows.Forms.ComboBox()
        Me.cmbP_MAIL_KBN = New System.Windows.Forms.ComboBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.txtFAX = New System.Windows.Forms.TextBox()
        Me.txtADDR3 = New System.Windows.Forms.TextBox()
        Me.txtADDR2 = New System.Windows.Forms.TextBox()
        Me.txtADDR1 = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtPOST_CD = New System.Windows.Forms.MaskedTextBox()
        Me.btnPostal = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtKANREN_GYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtKANREN_GYS_MEI = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKANREN_GYS_ID = New System.Windows.Forms.TextBox()
        Me.tabKouza = New System.Windows.Forms.TabPage()
        Me.dgvKouzaList = New System.Windows.Forms.DataGridView()
        Me.colBank_Search = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colBANK_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_KIND = New System.Windows.Forms.DataGridViewComboBoxColumn()
        Me.colKOUZA_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZA_MEIGI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKOUZAMEIGI_KANA = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_KIGO2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYUCHO_BANGO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBANK_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBRANCH_CD = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMain.SuspendLayout()
        Me.tabBase.SuspendLayout()
        Me.tabKouza.SuspendLayout()
        CType(Me.dgvKouzaList, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(981, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 23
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
        Me.btnEnd.Location = New System.Drawing.Point(1102, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 24
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabBase)
        Me.tabMain.Controls.Add(Me.tabKouza)
        Me.tabMain.Location = New System.Drawing.Point(25, 55)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1182, 610)
        Me.tabMain.TabIndex = 0
        '
        'tabBase
        '
        Me.tabBase.Controls.Add(Me.Label17)
        Me.tabBase.Controls.Add(Me.txtMOBILE_MAIL)
        Me.tabBase.Controls.Add(Me.Label16)
        Me.tabBase.Controls.Add(Me.txtMAIL)
        Me.tabBase.Controls.Add(Me.Label14)
        Me.tabBase.Controls.Add(Me.Label13)
        Me.tabBase.Controls.Add(Me.txtMOBILE2)
        Me.tabBase.Controls.Add(Me.txtTEL2)
        Me.tabBase.Controls.Add(Me.txtMOBILE1)
        Me.tabBase.Controls.Add(Me.Label12)
        Me.tabBase.Controls.Add(Me.txtTEL1)
        Me.tabBase.Controls.Add(Me.Label6)
        Me.tabBase.Controls.Add(Me.txtTANTO_KANA)
        Me.tabBase.Controls.Add(Me.Label5)
        Me.tabBase.Controls.Add(Me.txtTANTO_MEI)
        Me.tabBase.Controls.Add(Me.Label4)
        Me.tabBase.Controls.Add(Me.cmbKANREN_GYS_KEISHO)
        Me.tabBase.Controls.Add(Me.Label19)
        Me.tabBase.Controls.Add(Me.txtBIKO)
        Me.tabBase.Controls.Add(Me.Label18)
        Me.tabBase.Controls.Add(Me.Label11)
        Me.tabBase.Controls.Add(Me.cmbP_TEL_KBN)
        Me.tabBase.Controls.Add(Me.cmbP_MAIL_KBN)
        Me.tabBase.Controls.Add(Me.Label15)
        Me.tabBase.Controls.Add(Me.txtFAX)
        Me.tabBase.Controls.Add(Me.txtADDR3)
        Me.tabBase.Controls.Add(Me.txtADDR2)
        Me.tabBase.Controls.Add(Me.txtADDR1)
        Me.tabBase.Controls.Add(Me.Label10)
        Me.tabBase.Controls.Add(Me.Label9)
        Me.tabBase.Controls.Add(Me.Label8)
        Me.tabBase.Controls.Add(Me.txtPOST_CD)
        Me.tabBase.Controls.Add(Me.btnPostal)
        Me.tabBase.Controls.Add(Me.Label7)
        Me.tabBase.Controls.Add(Me.Label3)
        Me.tabBase.Controls.Add(Me.txtKANREN_GYS_MEI_KANA)
        Me.tabBase.Controls.Add(Me.Label2)
        Me.tabBase.Controls.Add(Me.txtKANREN_GYS_MEI)
        Me.tabBase.Controls.Add(Me.Label1)
        Me.tabBase.Controls.Add(Me.txtKANREN_GYS_ID)
        Me.tabBase.Location = New System.Drawing.Point(4, 29)
        Me.tabBase.Name = "tabBase"
        Me.tabBase.Padding = New System.Windows.Forms.Padding(3)
        Me.tabBase.Size = New System.Drawing.Size(1174, 577)
        Me.tabBase.TabIndex = 0
        Me.tabBase.Text = "基本情報"
        Me.tabBase.UseVisualStyleBackColor = True
        '
        'Label17
        '
        Me.Label17.Location = New System.Drawing.Point(10, 468)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(74, 27)
        Me.Label17.TabIndex = 17
        Me.Label17.Text = "携帯メール"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE_MAIL
        '
        Me.txtMOBILE_MAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE_MAIL.Location = New System.Drawing.Point(147, 468)
        Me.txtMOBILE_MAIL.MaxLength = 256
        Me.txtMOBILE_MAIL.Name = "txtMOBILE_MAIL"
        Me.txtMOBILE_MAIL.Size = New System.Drawing.Size(400, 27)
        Me.txtMOBILE_MAIL.TabIndex = 17
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(10, 435)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(65, 27)
        Me.Label16.TabIndex = 16
        Me.Label16.Text = "PCメール"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMAIL
        '
        Me.txtMAIL.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMAIL.Location = New System.Drawing.Point(147, 435)
        Me.txtMAIL.MaxLength = 256
        Me.txtMAIL.Name = "txtMAIL"
        Me.txtMAIL.Size = New System.Drawing.Size(400, 27)
        Me.txtMAIL.TabIndex = 16
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(339, 369)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 27)
        Me.Label14.TabIndex = 14
        Me.Label14.Text = "携帯2"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(10, 369)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 27)
        Me.Label13.TabIndex = 13
        Me.Label13.Tag = ""
        Me.Label13.Text = "TEL2"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE2
        '
        Me.txtMOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE2.Location = New System.Drawing.Point(414, 369)
        Me.txtMOBILE2.MaxLength = 20
        Me.txtMOBILE2.Name = "txtMOBILE2"
        Me.txtMOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE2.TabIndex = 14
        '
        'txtTEL2
        '
        Me.txtTEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL2.Location = New System.Drawing.Point(147, 369)
        Me.txtTEL2.MaxLength = 20
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL2.TabIndex = 13
        '
        'txtMOBILE1
        '
        Me.txtMOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE1.Location = New System.Drawing.Point(414, 336)
        Me.txtMOBILE1.MaxLength = 20
        Me.txtMOBILE1.Name = "txtMOBILE1"
        Me.txtMOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE1.TabIndex = 12
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(339, 336)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 27)
        Me.Label12.TabIndex = 12
        Me.Label12.Text = "携帯1"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL1
        '
        Me.txtTEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL1.Location = New System.Drawing.Point(147, 336)
        Me.txtTEL1.MaxLength = 20
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL1.TabIndex = 11
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(10, 171)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 27)
        Me.Label6.TabIndex = 5
        Me.Label6.Text = "担当カナ"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_KANA
        '
        Me.txtTANTO_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtTANTO_KANA.Location = New System.Drawing.Point(147, 171)
        Me.txtTANTO_KANA.MaxLength = 100
        Me.txtTANTO_KANA.Name = "txtTANTO_KANA"
        Me.txtTANTO_KANA.Size = New System.Drawing.Size(400, 27)
        Me.txtTANTO_KANA.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(10, 138)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(35, 27)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "担当"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTANTO_MEI
        '
        Me.txtTANTO_MEI.Location = New System.Drawing.Point(147, 138)
        Me.txtTANTO_MEI.MaxLength = 100
        Me.txtTANTO_MEI.Name = "txtTANTO_MEI"
        Me.txtTANTO_MEI.Size = New System.Drawing.Size(400, 27)
        Me.txtTANTO_MEI.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 105)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(35, 28)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "敬称"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKANREN_GYS_KEISHO
        '
        Me.cmbKANREN_GYS_KEISHO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKANREN_GYS_KEISHO.FormattingEnabled = True
        Me.cmbKANREN_GYS_KEISHO.Location = New System.Drawing.Point(147, 105)
        Me.cmbKANREN_GYS_KEISHO.Name = "cmbKANREN_GYS_KEISHO"
        Me.cmbKANREN_GYS_KEISHO.Size = New System.Drawing.Size(133, 28)
        Me.cmbKANREN_GYS_KEISHO.TabIndex = 3
        '
        'Label19
        '
        Me.Label19.Location = New System.Drawing.Point(10, 534)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(35, 27)
        Me.Label19.TabIndex = 20
        Me.Label19.Text = "備考"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBIKO
        '
        Me.txtBIKO.Location = New System.Drawing.Point(147, 534)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(400, 27)
        Me.txtBIKO.TabIndex = 20
        '
        'Label18
        '
        Me.Label18.Location = New System.Drawing.Point(10, 501)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(48, 28)
        Me.Label18.TabIndex = 18
        Me.Label18.Text = "連絡先"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(10, 336)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 27)
        Me.Label11.TabIndex = 11
        Me.Label11.Text = "TEL1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbP_TEL_KBN
        '
        Me.cmbP_TEL_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_TEL_KBN.FormattingEnabled = True
        Me.cmbP_TEL_KBN.Location = New System.Drawing.Point(147, 501)
        Me.cmbP_TEL_KBN.Name = "cmbP_TEL_KBN"
        Me.cmbP_TEL_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbP_TEL_KBN.TabIndex = 18
        '
        'cmbP_MAIL_KBN
        '
        Me.cmbP_MAIL_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbP_MAIL_KBN.FormattingEnabled = True
        Me.cmbP_MAIL_KBN.Location = New System.Drawing.Point(293, 501)
        Me.cmbP_MAIL_KBN.Name = "cmbP_MAIL_KBN"
        Me.cmbP_MAIL_KBN.Size = New System.Drawing.Size(143, 28)
        Me.cmbP_MAIL_KBN.TabIndex = 19
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(10, 402)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(33, 27)
        Me.Label15.TabIndex = 15
        Me.Label15.Text = "FAX"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFAX
        '
        Me.txtFAX.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFAX.Location = New System.Drawing.Point(147, 402)
        Me.txtFAX.MaxLength = 20
        Me.txtFAX.Name = "txtFAX"
        Me.txtFAX.Size = New System.Drawing.Size(133, 27)
        Me.txtFAX.TabIndex = 15
        '
        'txtADDR3
        '
        Me.txtADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR3.Location = New System.Drawing.Point(147, 303)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR3.TabIndex = 10
        '
        'txtADDR2
        '
        Me.txtADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR2.Location = New System.Drawing.Point(147, 270)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR2.TabIndex = 9
        '
        'txtADDR1
        '
        Me.txtADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtADDR1.Location = New System.Drawing.Point(147, 237)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR1.TabIndex = 8
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label10.Location = New System.Drawing.Point(10, 303)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 27)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "住所3(マンション)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(10, 270)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 27)
        Me.Label9.TabIndex = 9
        Me.Label9.Text = "住所2(番地)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(10, 237)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 27)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "住所1"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(147, 204)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 6
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(253, 204)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 7
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label7.Location = New System.Drawing.Point(10, 204)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "郵便番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(10, 72)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 27)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "業者名カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKANREN_GYS_MEI_KANA
        '
        Me.txtKANREN_GYS_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKANREN_GYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtKANREN_GYS_MEI_KANA.Location = New System.Drawing.Point(147, 72)
        Me.txtKANREN_GYS_MEI_KANA.MaxLength = 100
        Me.txtKANREN_GYS_MEI_KANA.Name = "txtKANREN_GYS_MEI_KANA"
        Me.txtKANREN_GYS_MEI_KANA.Size = New System.Drawing.Size(400, 27)
        Me.txtKANREN_GYS_MEI_KANA.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(10, 39)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "業者名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKANREN_GYS_MEI
        '
        Me.txtKANREN_GYS_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKANREN_GYS_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtKANREN_GYS_MEI.Location = New System.Drawing.Point(147, 39)
        Me.txtKANREN_GYS_MEI.MaxLength = 100
        Me.txtKANREN_GYS_MEI.Name = "txtKANREN_GYS_MEI"
        Me.txtKANREN_GYS_MEI.Size = New System.Drawing.Size(400, 27)
        Me.txtKANREN_GYS_MEI.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(10, 6)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "業者ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKANREN_GYS_ID
        '
        Me.txtKANREN_GYS_ID.Enabled = False
        Me.txtKANREN_GYS_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtKANREN_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKANREN_GYS_ID.Location = New System.Drawing.Point(147, 6)
        Me.txtKANREN_GYS_ID.MaxLength = 9
        Me.txtKANREN_GYS_ID.Name = "txtKANREN_GYS_ID"
        Me.txtKANREN_GYS_ID.Size = New System.Drawing.Size(133, 27)
        Me.txtKANREN_GYS_ID.TabIndex = 0
        Me.txtKANREN_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabKouza
        '
        Me.tabKouza.Controls.Add(Me.dgvKouzaList)
        Me.tabKouza.Location = New System.Drawing.Point(4, 29)
        Me.tabKouza.Name = "tabKouza"
        Me.tabKouza.Padding = New System.Windows.Forms.Padding(3)
        Me.tabKouza.Size = New System.Drawing.Size(1174, 577)
        Me.tabKouza.TabIndex = 1
        Me.tabKouza.Text = "口座情報"
        Me.tabKouza.UseVisualStyleBackColor = True
        '
        'dgvKouzaList
        '
        Me.dgvKouzaList.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvKouzaList.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvKouzaList.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvKouzaList.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colBank_Search, Me.colBANK_MEI, Me.colBRANCH_MEI, Me.colKOUZA_KIND, Me.colKOUZA_NO, Me.colKOUZA_MEIGI, Me.colKOUZAMEIGI_KANA, Me.colYUCHO_KIGO1, Me.colYUCHO_KIGO2, Me.colYUCHO_BANGO, Me.colSEQ_NO, Me.colBANK_CD, Me.colBRANCH_CD})
        Me.dgvKouzaList.EnableHeadersVisualStyles = False
        Me.dgvKouzaList.Location = New System.Drawing.Point(0, 0)
        Me.dgvKouzaList.Name = "dgvKouzaList"
        Me.dgvKouzaList.RowHeadersWidth = 31
        Me.dgvKouzaList.RowTemplate.Height = 25
        Me.dgvKouzaList.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvKouzaList.Size = New System.Drawing.Size(1174, 200)
        Me.dgvKouzaList.TabIndex = 1
        Me.dgvKouzaList.TabStop = False
        '
        'colBank_Search
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = "🔍"
        Me.colBank_Search.DefaultCellStyle = DataGridViewCellStyle2
        Me.colBank_Search.HeaderText = ""
        Me.colBank_Search.MinimumWidth = 8
        Me.colBank_Search.Name = "colBank_Search"
        Me.colBank_Search.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.colBank_Search.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.colBank_Search.Text = "🔍"
        Me.colBank_Search.UseColumnTextForButtonValue = True
        Me.colBank_Search.Width = 30
        '
        'colBANK_MEI
        '
        Me.colBANK_MEI.DataPropertyName = "BANK_MEI"
        Me.colBANK_MEI.HeaderText = "金融機関名"
        Me.colBANK_MEI.MaxInputLength = 20
        Me.colBANK_MEI.MinimumWidth = 8
        Me.colBANK_MEI.Name = "colBANK_MEI"
        Me.colBANK_MEI.ReadOnly = True
        Me.colBANK_MEI.Width = 150
        '
        'colBRANCH_MEI
        '
        Me.colBRANCH_MEI.DataPropertyName = "BRANCH_MEI"
        Me.colBRANCH_MEI.HeaderText = "支店名"
        Me.colBRANCH_MEI.MaxInputLength = 20
        Me.colBRANCH_MEI.MinimumWidth = 8
        Me.colBRANCH_MEI.Name = "colBRANCH_MEI"
        Me.colBRANCH_MEI.ReadOnly = True
        Me.colBRANCH_MEI.Width = 122
        '
        'colKOUZA_KIND
        '
        Me.colKOUZA_KIND.DataPropertyName = "KOUZA_KIND"
        Me.colKOUZA_KIND.HeaderText = "口座種別"
        Me.colKOUZA_KIND.MinimumWidth = 8
        Me.colKOUZA_KIND.Name = "colKOUZA_KIND"
        Me.colKOUZA_KIND.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        '
        'colKOUZA_NO
        '
        Me.colKOUZA_NO.DataPropertyName = "KOUZA_NO"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        Me.colKOUZA_NO.DefaultCellStyle = DataGridViewCellStyle3
        Me.colKOUZA_NO.HeaderText = "口座番号"
        Me.colKOUZA_NO.MaxInputLength = 9
        Me.colKOUZA_NO.MinimumWidth = 8
        Me.colKOUZA_NO.Name = "colKOUZA_NO"
        Me.colKOUZA_NO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_NO.Width = 120
        '
        'colKOUZA_MEIGI
        '
        Me.colKOUZA_MEIGI.DataPropertyName = "KOUZA_MEIGI"
        Me.colKOUZA_MEIGI.HeaderText = "口座名義"
        Me.colKOUZA_MEIGI.MaxInputLength = 100
        Me.colKOUZA_MEIGI.MinimumWidth = 8
        Me.colKOUZA_MEIGI.Name = "colKOUZA_MEIGI"
        Me.colKOUZA_MEIGI.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZA_MEIGI.Width = 140
        '
        'colKOUZAMEIGI_KANA
        '
        Me.colKOUZAMEIGI_KANA.DataPropertyName = "KOUZA_MEIGI_KANA"
        Me.colKOUZAMEIGI_KANA.HeaderText = "口座名義カナ"
        Me.colKOUZAMEIGI_KANA.MaxInputLength = 100
        Me.colKOUZAMEIGI_KANA.MinimumWidth = 8
        Me.colKOUZAMEIGI_KANA.Name = "colKOUZAMEIGI_KANA"
        Me.colKOUZAMEIGI_KANA.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colKOUZAMEIGI_KANA.Width = 130
        '
        'colYUCHO_KIGO1
        '
        Me.colYUCHO_KIGO1.DataPropertyName = "YUCHO_KIGO1"
        Me.colYUCHO_KIGO1.HeaderText = "ゆうちょ記号1"
        Me.colYUCHO_KIGO1.MaxInputLength = 5
        Me.colYUCHO_KIGO1.MinimumWidth = 8
        Me.colYUCHO_KIGO1.Name = "colYUCHO_KIGO1"
        Me.colYUCHO_KIGO1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO1.Width = 110
        '
        'colYUCHO_KIGO2
        '
        Me.colYUCHO_KIGO2.DataPropertyName = "YUCHO_KIGO2"
        Me.colYUCHO_KIGO2.HeaderText = "ゆうちょ記号2"
        Me.colYUCHO_KIGO2.MaxInputLength = 1
        Me.colYUCHO_KIGO2.MinimumWidth = 8
        Me.colYUCHO_KIGO2.Name = "colYUCHO_KIGO2"
        Me.colYUCHO_KIGO2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_KIGO2.Width = 110
        '
        'colYUCHO_BANGO
        '
        Me.colYUCHO_BANGO.DataPropertyName = "YUCHO_BANGO"
        Me.colYUCHO_BANGO.HeaderText = "ゆうちょ番号"
        Me.colYUCHO_BANGO.MaxInputLength = 8
        Me.colYUCHO_BANGO.MinimumWidth = 8
        Me.colYUCHO_BANGO.Name = "colYUCHO_BANGO"
        Me.colYUCHO_BANGO.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colYUCHO_BANGO.Width = 110
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.HeaderText = "関連業者口座No"
        Me.colSEQ_NO.MinimumWidth = 8
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.Visible = False
        Me.colSEQ_NO.Width = 150
        '
        'colBANK_CD
        '
        Me.colBANK_CD.DataPropertyName = "BANK_CD"
        Me.colBANK_CD.HeaderText = "金融機関CD"
        Me.colBANK_CD.MaxInputLength = 4
        Me.colBANK_CD.MinimumWidth = 8
        Me.colBANK_CD.Name = "colBANK_CD"
        Me.colBANK_CD.Visible = False
        Me.colBANK_CD.Width = 150
        '
        'colBRANCH_CD
        '
        Me.colBRANCH_CD.DataPropertyName = "BRANCH_CD"
        Me.colBRANCH_CD.HeaderText = "支店CD"
        Me.colBRANCH_CD.MaxInputLength = 4
        Me.colBRANCH_CD.MinimumWidth = 8
        Me.colBRANCH_CD.Name = "colBRANCH_CD"
        Me.colBRANCH_CD.Visible = False
        Me.colBRANCH_CD.Width = 150
        '
        'frmGyoushaEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1229, 676)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmGyoushaEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "業者入力(登録)"
        Me.tabMain.ResumeLayout(False)
        Me.tabBase.ResumeLayout(False)
        Me.tabBase.PerformLayout()
        Me.tabKouza.ResumeLayout(False)
        CType(Me.dgvKouzaList, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents tabMain As System.Windows.Forms.TabControl
    Friend WithEvents tabBase As System.Windows.Forms.TabPage
    Friend WithEvents tabKouza As System.Windows.Forms.TabPage
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtTANTO_KANA As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtTANTO_MEI As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cmbKANREN_GYS_KEISHO As System.Windows.Forms.ComboBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtBIKO As System.Windows.Forms.TextBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cmbP_TEL_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents cmbP_MAIL_KBN As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtFAX As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR3 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR2 As System.Windows.Forms.TextBox
    Friend WithEvents txtADDR1 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtPOST_CD As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnPostal As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtKANREN_GYS_MEI_KANA As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtKANREN_GYS_MEI As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtKANREN_GYS_ID As System.Windows.Forms.TextBox
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtMOBILE_MAIL As System.Windows.Forms.TextBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtMAIL As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtMOBILE2 As System.Windows.Forms.TextBox
    Friend WithEvents txtTEL2 As System.Windows.Forms.TextBox
    Friend WithEvents txtMOBILE1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtTEL1 As System.Windows.Forms.TextBox
    Friend WithEvents colKOUZA_MEIGI_KANA As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents dgvKouzaList As DataGridView
    Friend WithEvents colBank_Search As DataGridViewButtonColumn
    Friend WithEvents colBANK_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_KIND As DataGridViewComboBoxColumn
    Friend WithEvents colKOUZA_NO As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZA_MEIGI As DataGridViewTextBoxColumn
    Friend WithEvents colKOUZAMEIGI_KANA As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO1 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_KIGO2 As DataGridViewTextBoxColumn
    Friend WithEvents colYUCHO_BANGO As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colBANK_CD As DataGridViewTextBoxColumn
    Friend WithEvents colBRANCH_CD As DataGridViewTextBoxColumn
End Class
