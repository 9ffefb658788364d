<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmToiawaseEnt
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
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblINQUIRY_NO = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cmbINQUIRY_STATUS = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtRCPT_DATE = New REMS.NullableDateTimePicker2()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cmbCLASS = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.txtRCPT_TANTO_ID = New System.Windows.Forms.TextBox()
        Me.btnUketanto = New System.Windows.Forms.Button()
        Me.lblUketanto = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtKIGEN = New REMS.NullableDateTimePicker2()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRENRAKUSHA_MEI = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtRENRAKUSAKI = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.btnKeiyakusha = New System.Windows.Forms.Button()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtOWNER_ID = New System.Windows.Forms.TextBox()
        Me.btnOwner = New System.Windows.Forms.Button()
        Me.lblOWNER_MEI = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.btnKeiyaku = New System.Windows.Forms.Button()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtINQUIRY_NAIYO = New System.Windows.Forms.TextBox()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.dgvTaioHist = New System.Windows.Forms.DataGridView()
        Me.colTAIO_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAIO_TANTO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAIO_TANTO_SEARCH = New System.Windows.Forms.DataGridViewButtonColumn()
        Me.colTAIO_TANTO_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTAIO_NAIYO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        CType(Me.dgvTaioHist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(911, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 30
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.CausesValidation = False
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1037, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 31
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(100, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "問合せ番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblINQUIRY_NO
        '
        Me.lblINQUIRY_NO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblINQUIRY_NO.Location = New System.Drawing.Point(130, 64)
        Me.lblINQUIRY_NO.Name = "lblINQUIRY_NO"
        Me.lblINQUIRY_NO.Padding = New System.Windows.Forms.Padding(1)
        Me.lblINQUIRY_NO.Size = New System.Drawing.Size(100, 27)
        Me.lblINQUIRY_NO.TabIndex = 0
        Me.lblINQUIRY_NO.Text = ""
        Me.lblINQUIRY_NO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(595, 64)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(100, 27)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "ステータス"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbINQUIRY_STATUS
        '
        Me.cmbINQUIRY_STATUS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbINQUIRY_STATUS.FormattingEnabled = True
        Me.cmbINQUIRY_STATUS.Location = New System.Drawing.Point(700, 64)
        Me.cmbINQUIRY_STATUS.Name = "cmbINQUIRY_STATUS"
        Me.cmbINQUIRY_STATUS.Size = New System.Drawing.Size(160, 28)
        Me.cmbINQUIRY_STATUS.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 98)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 27)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "受付日時"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRCPT_DATE
        '
        Me.txtRCPT_DATE.CustomFormat = "yyyy/MM/dd HH:mm"
        Me.txtRCPT_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtRCPT_DATE.Location = New System.Drawing.Point(130, 98)
        Me.txtRCPT_DATE.Name = "txtRCPT_DATE"
        Me.txtRCPT_DATE.Size = New System.Drawing.Size(180, 27)
        Me.txtRCPT_DATE.TabIndex = 2
        Me.txtRCPT_DATE.Value = Nothing
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(595, 98)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 27)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "分類"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCLASS
        '
        Me.cmbCLASS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCLASS.FormattingEnabled = True
        Me.cmbCLASS.Location = New System.Drawing.Point(700, 98)
        Me.cmbCLASS.Name = "cmbCLASS"
        Me.cmbCLASS.Size = New System.Drawing.Size(160, 28)
        Me.cmbCLASS.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 131)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 27)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "受付担当者"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRCPT_TANTO_ID
        '
        Me.txtRCPT_TANTO_ID.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtRCPT_TANTO_ID.Location = New System.Drawing.Point(130, 131)
        Me.txtRCPT_TANTO_ID.MaxLength = 20
        Me.txtRCPT_TANTO_ID.Name = "txtRCPT_TANTO_ID"
        Me.txtRCPT_TANTO_ID.Size = New System.Drawing.Size(170, 27)
        Me.txtRCPT_TANTO_ID.TabIndex = 4
        '
        'btnUketanto
        '
        Me.btnUketanto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnUketanto.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUketanto.Location = New System.Drawing.Point(306, 131)
        Me.btnUketanto.Name = "btnUketanto"
        Me.btnUketanto.Size = New System.Drawing.Size(27, 27)
        Me.btnUketanto.TabIndex = 5
        Me.btnUketanto.Text = "🔍"
        Me.btnUketanto.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUketanto.UseVisualStyleBackColor = True
        '
        'lblUketanto
        '
        Me.lblUketanto.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblUketanto.Location = New System.Drawing.Point(339, 131)
        Me.lblUketanto.Name = "lblUketanto"
        Me.lblUketanto.Padding = New System.Windows.Forms.Padding(1)
        Me.lblUketanto.Size = New System.Drawing.Size(239, 27)
        Me.lblUketanto.TabIndex = 0
        Me.lblUketanto.Text = ""
        Me.lblUketanto.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(595, 131)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(100, 27)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "期限"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKIGEN
        '
        Me.txtKIGEN.CustomFormat = "yyyy/MM/dd"
        Me.txtKIGEN.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKIGEN.Location = New System.Drawing.Point(700, 131)
        Me.txtKIGEN.Name = "txtKIGEN"
        Me.txtKIGEN.Size = New System.Drawing.Size(160, 27)
        Me.txtKIGEN.TabIndex = 6
        Me.txtKIGEN.Value = Nothing
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 164)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "連絡者"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKUSHA_MEI
        '
        Me.txtRENRAKUSHA_MEI.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtRENRAKUSHA_MEI.Location = New System.Drawing.Point(130, 164)
        Me.txtRENRAKUSHA_MEI.MaxLength = 50
        Me.txtRENRAKUSHA_MEI.Name = "txtRENRAKUSHA_MEI"
        Me.txtRENRAKUSHA_MEI.Size = New System.Drawing.Size(448, 27)
        Me.txtRENRAKUSHA_MEI.TabIndex = 7
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(595, 164)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(100, 27)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "連絡先"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtRENRAKUSAKI
        '
        Me.txtRENRAKUSAKI.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.txtRENRAKUSAKI.Location = New System.Drawing.Point(700, 164)
        Me.txtRENRAKUSAKI.MaxLength = 50
        Me.txtRENRAKUSAKI.Name = "txtRENRAKUSAKI"
        Me.txtRENRAKUSAKI.Size = New System.Drawing.Size(442, 27)
        Me.txtRENRAKUSAKI.TabIndex = 8
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 197)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 27)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "物件番号"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(130, 197)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 9
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(236, 197)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 10
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(269, 197)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(309, 27)
        Me.lblBUKKEN_MEI.TabIndex = 0
        Me.lblBUKKEN_MEI.Text = ""
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(595, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(100, 27)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "部屋番号"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(700, 197)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(160, 27)
        Me.txtROOM_NO.TabIndex = 11
        '
        'btnLst
        '
        Me.btnLst.Enabled = False
        Me.btnLst.Location = New System.Drawing.Point(863, 197)
        Me.btnLst.Margin = New System.Windows.Forms.Padding(0)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 12
        Me.btnLst.Text = "▲"
        Me.btnLst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(863, 197)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 13
        Me.lstROOM_NO.Visible = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(25, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 27)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "契約者"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(130, 230)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 14
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKeiyakusha
        '
        Me.btnKeiyakusha.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyakusha.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyakusha.Location = New System.Drawing.Point(236, 230)
        Me.btnKeiyakusha.Name = "btnKeiyakusha"
        Me.btnKeiyakusha.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyakusha.TabIndex = 15
        Me.btnKeiyakusha.Text = "🔍"
        Me.btnKeiyakusha.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyakusha.UseVisualStyleBackColor = True
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(269, 230)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(309, 27)
        Me.lblKYS_MEI.TabIndex = 0
        Me.lblKYS_MEI.Text = ""
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(595, 230)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(100, 27)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "家主"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtOWNER_ID
        '
        Me.txtOWNER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtOWNER_ID.Location = New System.Drawing.Point(700, 230)
        Me.txtOWNER_ID.MaxLength = 9
        Me.txtOWNER_ID.Name = "txtOWNER_ID"
        Me.txtOWNER_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtOWNER_ID.TabIndex = 16
        Me.txtOWNER_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnOwner
        '
        Me.btnOwner.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnOwner.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOwner.Location = New System.Drawing.Point(806, 230)
        Me.btnOwner.Name = "btnOwner"
        Me.btnOwner.Size = New System.Drawing.Size(27, 27)
        Me.btnOwner.TabIndex = 17
        Me.btnOwner.Text = "🔍"
        Me.btnOwner.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOwner.UseVisualStyleBackColor = True
        '
        'lblOWNER_MEI
        '
        Me.lblOWNER_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_MEI.Location = New System.Drawing.Point(839, 230)
        Me.lblOWNER_MEI.Name = "lblOWNER_MEI"
        Me.lblOWNER_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_MEI.Size = New System.Drawing.Size(303, 27)
        Me.lblOWNER_MEI.TabIndex = 0
        Me.lblOWNER_MEI.Text = ""
        Me.lblOWNER_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(25, 263)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(100, 27)
        Me.Label13.TabIndex = 0
        Me.Label13.Text = "契約ID"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(130, 263)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 18
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'btnKeiyaku
        '
        Me.btnKeiyaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyaku.Location = New System.Drawing.Point(236, 263)
        Me.btnKeiyaku.Name = "btnKeiyaku"
        Me.btnKeiyaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyaku.TabIndex = 19
        Me.btnKeiyaku.Text = "🔍"
        Me.btnKeiyaku.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnKeiyaku.UseVisualStyleBackColor = True
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(25, 296)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(100, 27)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "問合せ内容"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtINQUIRY_NAIYO
        '
        Me.txtINQUIRY_NAIYO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtINQUIRY_NAIYO.Location = New System.Drawing.Point(130, 296)
        Me.txtINQUIRY_NAIYO.MaxLength = 200
        Me.txtINQUIRY_NAIYO.Name = "txtINQUIRY_NAIYO"
        Me.txtINQUIRY_NAIYO.Size = New System.Drawing.Size(1012, 27)
        Me.txtINQUIRY_NAIYO.TabIndex = 20
        '
        'Label15
        '
        Me.Label15.Location = New System.Drawing.Point(25, 335)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(100, 27)
        Me.Label15.TabIndex = 0
        Me.Label15.Text = "対応履歴"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(246, 12)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(103, 27)
        Me.lblBUKKEN_ID.TabIndex = 0
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(355, 12)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Padding = New System.Windows.Forms.Padding(1)
        Me.lblROOM_ID.Size = New System.Drawing.Size(103, 27)
        Me.lblROOM_ID.TabIndex = 0
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblROOM_ID.Visible = False
        '
        'dgvTaioHist
        '
        Me.dgvTaioHist.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.dgvTaioHist.BorderStyle = System.Windows.Forms.BorderStyle.None
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvTaioHist.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvTaioHist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvTaioHist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colTAIO_DATE, Me.colTAIO_TANTO_ID, Me.colTAIO_TANTO_SEARCH, Me.colTAIO_TANTO_MEI, Me.colTAIO_NAIYO})
        Me.dgvTaioHist.EnableHeadersVisualStyles = False
        Me.dgvTaioHist.Location = New System.Drawing.Point(25, 365)
        Me.dgvTaioHist.MultiSelect = False
        Me.dgvTaioHist.Name = "dgvTaioHist"
        Me.dgvTaioHist.RowHeadersWidth = 31
        Me.dgvTaioHist.RowTemplate.Height = 25
        Me.dgvTaioHist.Size = New System.Drawing.Size(1117, 270)
        Me.dgvTaioHist.TabIndex = 21
        '
        'colTAIO_DATE
        '
        Me.colTAIO_DATE.HeaderText = "対応日時"
        Me.colTAIO_DATE.MaxInputLength = 16
        Me.colTAIO_DATE.MinimumWidth = 6
        Me.colTAIO_DATE.Name = "colTAIO_DATE"
        Me.colTAIO_DATE.Width = 150
        '
        'colTAIO_TANTO_ID
        '
        Me.colTAIO_TANTO_ID.HeaderText = "担当者ID"
        Me.colTAIO_TANTO_ID.MaxInputLength = 20
        Me.colTAIO_TANTO_ID.MinimumWidth = 6
        Me.colTAIO_TANTO_ID.Name = "colTAIO_TANTO_ID"
        Me.colTAIO_TANTO_ID.Width = 110
        '
        'colTAIO_TANTO_SEARCH
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.NullValue = "🔍"
        Me.colTAIO_TANTO_SEARCH.DefaultCellStyle = DataGridViewCellStyle2
        Me.colTAIO_TANTO_SEARCH.HeaderText = ""
        Me.colTAIO_TANTO_SEARCH.MinimumWidth = 8
        Me.colTAIO_TANTO_SEARCH.Name = "colTAIO_TANTO_SEARCH"
        Me.colTAIO_TANTO_SEARCH.Text = "🔍"
        Me.colTAIO_TANTO_SEARCH.UseColumnTextForButtonValue = True
        Me.colTAIO_TANTO_SEARCH.Width = 30
        '
        'colTAIO_TANTO_MEI
        '
        Me.colTAIO_TANTO_MEI.HeaderText = "担当者名"
        Me.colTAIO_TANTO_MEI.MinimumWidth = 6
        Me.colTAIO_TANTO_MEI.Name = "colTAIO_TANTO_MEI"
        Me.colTAIO_TANTO_MEI.ReadOnly = True
        Me.colTAIO_TANTO_MEI.Width = 160
        '
        'colTAIO_NAIYO
        '
        Me.colTAIO_NAIYO.AutoSizeMode = System.Windows.Forms.DataGridViewAutoSizeColumnMode.Fill
        Me.colTAIO_NAIYO.HeaderText = "対応内容"
        Me.colTAIO_NAIYO.MaxInputLength = 200
        Me.colTAIO_NAIYO.MinimumWidth = 6
        Me.colTAIO_NAIYO.Name = "colTAIO_NAIYO"
        '
        'frmToiawaseEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1184, 660)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.dgvTaioHist)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.Label15)
        Me.Controls.Add(Me.txtINQUIRY_NAIYO)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.btnKeiyaku)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.lblOWNER_MEI)
        Me.Controls.Add(Me.btnOwner)
        Me.Controls.Add(Me.txtOWNER_ID)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.btnKeiyakusha)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtRENRAKUSAKI)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtRENRAKUSHA_MEI)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtKIGEN)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.lblUketanto)
        Me.Controls.Add(Me.btnUketanto)
        Me.Controls.Add(Me.txtRCPT_TANTO_ID)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cmbCLASS)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtRCPT_DATE)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.cmbINQUIRY_STATUS)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblINQUIRY_NO)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnExc)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(5, 4, 5, 4)
        Me.Name = "frmToiawaseEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "問い合わせ入力"
        CType(Me.dgvTaioHist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblINQUIRY_NO As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents cmbINQUIRY_STATUS As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtRCPT_DATE As NullableDateTimePicker2
    Friend WithEvents Label4 As Label
    Friend WithEvents cmbCLASS As ComboBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtRCPT_TANTO_ID As TextBox
    Friend WithEvents btnUketanto As Button
    Friend WithEvents lblUketanto As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents txtKIGEN As NullableDateTimePicker2
    Friend WithEvents Label7 As Label
    Friend WithEvents txtRENRAKUSHA_MEI As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtRENRAKUSAKI As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnBukken As Button
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents btnLst As Button
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents btnKeiyakusha As Button
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents txtOWNER_ID As TextBox
    Friend WithEvents btnOwner As Button
    Friend WithEvents lblOWNER_MEI As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents btnKeiyaku As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents txtINQUIRY_NAIYO As TextBox
    Friend WithEvents Label15 As Label
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents dgvTaioHist As DataGridView
    Friend WithEvents colTAIO_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colTAIO_TANTO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colTAIO_TANTO_SEARCH As DataGridViewButtonColumn
    Friend WithEvents colTAIO_TANTO_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colTAIO_NAIYO As DataGridViewTextBoxColumn
End Class
