<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKazyoDetail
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
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle7 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle9 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle10 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.tabMain = New System.Windows.Forms.TabControl()
        Me.tabSurplus = New System.Windows.Forms.TabPage()
        Me.txtZANGAKU = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtYOTEI_TOTAL = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.btnPay = New System.Windows.Forms.Button()
        Me.btnHenkin = New System.Windows.Forms.Button()
        Me.btnDel = New System.Windows.Forms.Button()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.dgvYotei = New System.Windows.Forms.DataGridView()
        Me.colPAY_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPROC_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAYEE_KBN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAYEE_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAYEE_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_TANTO_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_MEI2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBIKO2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_ID_YOTEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.dgvDetail = New System.Windows.Forms.DataGridView()
        Me.btnDelEnt = New System.Windows.Forms.Button()
        Me.btnUpdEnt = New System.Windows.Forms.Button()
        Me.btnInsEnt = New System.Windows.Forms.Button()
        Me.tabHist = New System.Windows.Forms.TabPage()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtPROC_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.txtPROC_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.dgvHist = New System.Windows.Forms.DataGridView()
        Me.colPROC_DATE_HIST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPROC_KBN_HIST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPROC_HIST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPAY_HENKIN = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZANGAKU_HIST = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSEQ_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colNYUKIN_ITEM = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.colSEIKYU_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_DATE = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colDEPOSIT_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colPROC_GAKU_SUMI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colYOTEI_GAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colZANGAKU = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_MEI = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_NO = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colTANTO_MEI_DETAIL = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBIKO1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colSURPLUS_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colBUKKEN_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colROOM_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKEIYAKU_ID = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.colKY_SEQ = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.tabMain.SuspendLayout()
        Me.tabSurplus.SuspendLayout()
        CType(Me.dgvYotei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvDetail, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tabHist.SuspendLayout()
        CType(Me.dgvHist, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(1137, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 1
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "契約者ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.Enabled = False
        Me.txtKYS_ID.Location = New System.Drawing.Point(179, 64)
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 0
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'tabMain
        '
        Me.tabMain.Controls.Add(Me.tabSurplus)
        Me.tabMain.Controls.Add(Me.tabHist)
        Me.tabMain.Location = New System.Drawing.Point(25, 109)
        Me.tabMain.Name = "tabMain"
        Me.tabMain.SelectedIndex = 0
        Me.tabMain.Size = New System.Drawing.Size(1217, 540)
        Me.tabMain.TabIndex = 0
        '
        'tabSurplus
        '
        Me.tabSurplus.Controls.Add(Me.txtZANGAKU)
        Me.tabSurplus.Controls.Add(Me.Label4)
        Me.tabSurplus.Controls.Add(Me.txtYOTEI_TOTAL)
        Me.tabSurplus.Controls.Add(Me.Label3)
        Me.tabSurplus.Controls.Add(Me.btnPay)
        Me.tabSurplus.Controls.Add(Me.btnHenkin)
        Me.tabSurplus.Controls.Add(Me.btnDel)
        Me.tabSurplus.Controls.Add(Me.btnUpd)
        Me.tabSurplus.Controls.Add(Me.dgvYotei)
        Me.tabSurplus.Controls.Add(Me.Label2)
        Me.tabSurplus.Controls.Add(Me.dgvDetail)
        Me.tabSurplus.Controls.Add(Me.btnDelEnt)
        Me.tabSurplus.Controls.Add(Me.btnUpdEnt)
        Me.tabSurplus.Controls.Add(Me.btnInsEnt)
        Me.tabSurplus.Location = New System.Drawing.Point(4, 29)
        Me.tabSurplus.Name = "tabSurplus"
        Me.tabSurplus.Padding = New System.Windows.Forms.Padding(3)
        Me.tabSurplus.Size = New System.Drawing.Size(1209, 507)
        Me.tabSurplus.TabIndex = 0
        Me.tabSurplus.Text = "現在の過剰金"
        Me.tabSurplus.UseVisualStyleBackColor = True
        '
        'txtZANGAKU
        '
        Me.txtZANGAKU.Enabled = False
        Me.txtZANGAKU.Location = New System.Drawing.Point(352, 430)
        Me.txtZANGAKU.Name = "txtZANGAKU"
        Me.txtZANGAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtZANGAKU.TabIndex = 6
        Me.txtZANGAKU.TabStop = False
        Me.txtZANGAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(293, 430)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(48, 27)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "残額"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtYOTEI_TOTAL
        '
        Me.txtYOTEI_TOTAL.Enabled = False
        Me.txtYOTEI_TOTAL.Location = New System.Drawing.Point(182, 430)
        Me.txtYOTEI_TOTAL.Name = "txtYOTEI_TOTAL"
        Me.txtYOTEI_TOTAL.Size = New System.Drawing.Size(100, 27)
        Me.txtYOTEI_TOTAL.TabIndex = 5
        Me.txtYOTEI_TOTAL.TabStop = False
        Me.txtYOTEI_TOTAL.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(105, 430)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 27)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "予定合計"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnPay
        '
        Me.btnPay.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnPay.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnPay.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnPay.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnPay.Location = New System.Drawing.Point(1028, 206)
        Me.btnPay.Name = "btnPay"
        Me.btnPay.Size = New System.Drawing.Size(105, 35)
        Me.btnPay.TabIndex = 4
        Me.btnPay.Text = "支払"
        Me.btnPay.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnPay.UseVisualStyleBackColor = False
        '
        'btnHenkin
        '
        Me.btnHenkin.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnHenkin.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnHenkin.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnHenkin.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnHenkin.Location = New System.Drawing.Point(902, 206)
        Me.btnHenkin.Name = "btnHenkin"
        Me.btnHenkin.Size = New System.Drawing.Size(105, 35)
        Me.btnHenkin.TabIndex = 3
        Me.btnHenkin.Text = "返金"
        Me.btnHenkin.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnHenkin.UseVisualStyleBackColor = False
        '
        'btnDel
        '
        Me.btnDel.BackColor = System.Drawing.Color.Blue
        Me.btnDel.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDel.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDel.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDel.Location = New System.Drawing.Point(650, 466)
        Me.btnDel.Name = "btnDel"
        Me.btnDel.Size = New System.Drawing.Size(105, 35)
        Me.btnDel.TabIndex = 6
        Me.btnDel.Text = "削除"
        Me.btnDel.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDel.UseVisualStyleBackColor = False
        '
        'btnUpd
        '
        Me.btnUpd.BackColor = System.Drawing.Color.Blue
        Me.btnUpd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpd.Location = New System.Drawing.Point(524, 466)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(105, 35)
        Me.btnUpd.TabIndex = 5
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = False
        '
        'dgvYotei
        '
        Me.dgvYotei.AllowUserToAddRows = False
        Me.dgvYotei.AllowUserToDeleteRows = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvYotei.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvYotei.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvYotei.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPAY_DATE, Me.colPROC_KBN, Me.colPAY_GAKU, Me.colPAYEE_KBN, Me.colPAYEE_ID, Me.colPAYEE_MEI, Me.colSURPLUS_TANTO_ID, Me.colTANTO_MEI2, Me.colBIKO2, Me.colSURPLUS_ID_YOTEI, Me.colPAY_ID})
        Me.dgvYotei.EnableHeadersVisualStyles = False
        Me.dgvYotei.Location = New System.Drawing.Point(0, 274)
        Me.dgvYotei.Name = "dgvYotei"
        Me.dgvYotei.ReadOnly = True
        Me.dgvYotei.RowHeadersVisible = False
        Me.dgvYotei.RowTemplate.Height = 25
        Me.dgvYotei.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvYotei.Size = New System.Drawing.Size(1000, 150)
        Me.dgvYotei.TabIndex = 14
        Me.dgvYotei.TabStop = False
        '
        'colPAY_DATE
        '
        Me.colPAY_DATE.DataPropertyName = "PAY_DATE"
        Me.colPAY_DATE.HeaderText = "支払予定日"
        Me.colPAY_DATE.Name = "colPAY_DATE"
        Me.colPAY_DATE.ReadOnly = True
        '
        'colPROC_KBN
        '
        Me.colPROC_KBN.DataPropertyName = "PROC_KBN"
        Me.colPROC_KBN.HeaderText = "処理"
        Me.colPROC_KBN.Name = "colPROC_KBN"
        Me.colPROC_KBN.ReadOnly = True
        Me.colPROC_KBN.Width = 80
        '
        'colPAY_GAKU
        '
        Me.colPAY_GAKU.DataPropertyName = "PAY_GAKU"
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle2.Format = "#,0"
        Me.colPAY_GAKU.DefaultCellStyle = DataGridViewCellStyle2
        Me.colPAY_GAKU.HeaderText = "支払額"
        Me.colPAY_GAKU.Name = "colPAY_GAKU"
        Me.colPAY_GAKU.ReadOnly = True
        Me.colPAY_GAKU.Width = 90
        '
        'colPAYEE_KBN
        '
        Me.colPAYEE_KBN.DataPropertyName = "PAYEE_KBN"
        Me.colPAYEE_KBN.HeaderText = "支払先区分"
        Me.colPAYEE_KBN.Name = "colPAYEE_KBN"
        Me.colPAYEE_KBN.ReadOnly = True
        Me.colPAYEE_KBN.Visible = False
        '
        'colPAYEE_ID
        '
        Me.colPAYEE_ID.DataPropertyName = "PAYEE_ID"
        Me.colPAYEE_ID.HeaderText = "支払先ID"
        Me.colPAYEE_ID.Name = "colPAYEE_ID"
        Me.colPAYEE_ID.ReadOnly = True
        Me.colPAYEE_ID.Visible = False
        '
        'colPAYEE_MEI
        '
        Me.colPAYEE_MEI.DataPropertyName = "PAYEE_MEI"
        Me.colPAYEE_MEI.HeaderText = "支払先"
        Me.colPAYEE_MEI.Name = "colPAYEE_MEI"
        Me.colPAYEE_MEI.ReadOnly = True
        Me.colPAYEE_MEI.Width = 150
        '
        'colSURPLUS_TANTO_ID
        '
        Me.colSURPLUS_TANTO_ID.DataPropertyName = "SURPLUS_TANTO_ID"
        Me.colSURPLUS_TANTO_ID.HeaderText = "担当者ID"
        Me.colSURPLUS_TANTO_ID.Name = "colSURPLUS_TANTO_ID"
        Me.colSURPLUS_TANTO_ID.ReadOnly = True
        Me.colSURPLUS_TANTO_ID.Visible = False
        '
        'colTANTO_MEI2
        '
        Me.colTANTO_MEI2.DataPropertyName = "TANTO_MEI"
        Me.colTANTO_MEI2.HeaderText = "担当者"
        Me.colTANTO_MEI2.Name = "colTANTO_MEI2"
        Me.colTANTO_MEI2.ReadOnly = True
        Me.colTANTO_MEI2.Width = 150
        '
        'colBIKO2
        '
        Me.colBIKO2.DataPropertyName = "BIKO"
        Me.colBIKO2.HeaderText = "備考"
        Me.colBIKO2.Name = "colBIKO2"
        Me.colBIKO2.ReadOnly = True
        Me.colBIKO2.Width = 400
        '
        'colSURPLUS_ID_YOTEI
        '
        Me.colSURPLUS_ID_YOTEI.DataPropertyName = "SURPLUS_ID"
        Me.colSURPLUS_ID_YOTEI.HeaderText = "過剰金ID"
        Me.colSURPLUS_ID_YOTEI.Name = "colSURPLUS_ID_YOTEI"
        Me.colSURPLUS_ID_YOTEI.ReadOnly = True
        Me.colSURPLUS_ID_YOTEI.Visible = False
        '
        'colPAY_ID
        '
        Me.colPAY_ID.DataPropertyName = "PAY_ID"
        Me.colPAY_ID.HeaderText = "支払ID"
        Me.colPAY_ID.Name = "colPAY_ID"
        Me.colPAY_ID.ReadOnly = True
        Me.colPAY_ID.Visible = False
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(0, 251)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(334, 20)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "現在の過剰金で選択した明細に対する返金・支払い予定"
        '
        'dgvDetail
        '
        Me.dgvDetail.AllowUserToAddRows = False
        Me.dgvDetail.AllowUserToDeleteRows = False
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvDetail.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvDetail.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDetail.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colSEIKYU_MEI, Me.colDEPOSIT_DATE, Me.colDEPOSIT_GAKU, Me.colPROC_GAKU_SUMI, Me.colYOTEI_GAKU, Me.colZANGAKU, Me.colBUKKEN_MEI, Me.colROOM_NO, Me.colTANTO_MEI_DETAIL, Me.colBIKO1, Me.colSURPLUS_ID, Me.colBUKKEN_ID, Me.colROOM_ID, Me.colKEIYAKU_ID, Me.colKY_SEQ})
        Me.dgvDetail.EnableHeadersVisualStyles = False
        Me.dgvDetail.Location = New System.Drawing.Point(0, 0)
        Me.dgvDetail.Name = "dgvDetail"
        Me.dgvDetail.ReadOnly = True
        Me.dgvDetail.RowHeadersVisible = False
        Me.dgvDetail.RowTemplate.Height = 25
        Me.dgvDetail.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDetail.Size = New System.Drawing.Size(1209, 200)
        Me.dgvDetail.TabIndex = 12
        Me.dgvDetail.TabStop = False
        '
        'btnDelEnt
        '
        Me.btnDelEnt.BackColor = System.Drawing.Color.Blue
        Me.btnDelEnt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnDelEnt.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnDelEnt.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnDelEnt.Location = New System.Drawing.Point(776, 206)
        Me.btnDelEnt.Name = "btnDelEnt"
        Me.btnDelEnt.Size = New System.Drawing.Size(105, 35)
        Me.btnDelEnt.TabIndex = 2
        Me.btnDelEnt.Text = "削除"
        Me.btnDelEnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnDelEnt.UseVisualStyleBackColor = False
        '
        'btnUpdEnt
        '
        Me.btnUpdEnt.BackColor = System.Drawing.Color.Blue
        Me.btnUpdEnt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnUpdEnt.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnUpdEnt.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnUpdEnt.Location = New System.Drawing.Point(650, 206)
        Me.btnUpdEnt.Name = "btnUpdEnt"
        Me.btnUpdEnt.Size = New System.Drawing.Size(105, 35)
        Me.btnUpdEnt.TabIndex = 1
        Me.btnUpdEnt.Text = "更新"
        Me.btnUpdEnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpdEnt.UseVisualStyleBackColor = False
        '
        'btnInsEnt
        '
        Me.btnInsEnt.BackColor = System.Drawing.Color.DodgerBlue
        Me.btnInsEnt.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnInsEnt.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnInsEnt.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnInsEnt.Location = New System.Drawing.Point(524, 206)
        Me.btnInsEnt.Name = "btnInsEnt"
        Me.btnInsEnt.Size = New System.Drawing.Size(105, 35)
        Me.btnInsEnt.TabIndex = 0
        Me.btnInsEnt.Text = "登録"
        Me.btnInsEnt.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnInsEnt.UseVisualStyleBackColor = False
        '
        'tabHist
        '
        Me.tabHist.Controls.Add(Me.btnSearch)
        Me.tabHist.Controls.Add(Me.Label6)
        Me.tabHist.Controls.Add(Me.Label7)
        Me.tabHist.Controls.Add(Me.txtPROC_DATE_TO)
        Me.tabHist.Controls.Add(Me.txtPROC_DATE_FROM)
        Me.tabHist.Controls.Add(Me.dgvHist)
        Me.tabHist.Location = New System.Drawing.Point(4, 24)
        Me.tabHist.Name = "tabHist"
        Me.tabHist.Padding = New System.Windows.Forms.Padding(3)
        Me.tabHist.Size = New System.Drawing.Size(1209, 512)
        Me.tabHist.TabIndex = 1
        Me.tabHist.Text = "履歴"
        Me.tabHist.UseVisualStyleBackColor = True
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnSearch.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnSearch.FlatAppearance.BorderSize = 0
        Me.btnSearch.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnSearch.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnSearch.Location = New System.Drawing.Point(540, 31)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(105, 35)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "検索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(289, 35)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(27, 27)
        Me.Label6.TabIndex = 1
        Me.Label6.Text = "～"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 35)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 27)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "処理日付"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPROC_DATE_TO
        '
        Me.txtPROC_DATE_TO.CustomFormat = "yyyy/MM/dd"
        Me.txtPROC_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtPROC_DATE_TO.Location = New System.Drawing.Point(322, 35)
        Me.txtPROC_DATE_TO.Name = "txtPROC_DATE_TO"
        Me.txtPROC_DATE_TO.Size = New System.Drawing.Size(133, 27)
        Me.txtPROC_DATE_TO.TabIndex = 1
        Me.txtPROC_DATE_TO.Value = Nothing
        '
        'txtPROC_DATE_FROM
        '
        Me.txtPROC_DATE_FROM.CustomFormat = "yyyy/MM/dd"
        Me.txtPROC_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtPROC_DATE_FROM.Location = New System.Drawing.Point(150, 35)
        Me.txtPROC_DATE_FROM.Name = "txtPROC_DATE_FROM"
        Me.txtPROC_DATE_FROM.Size = New System.Drawing.Size(133, 27)
        Me.txtPROC_DATE_FROM.TabIndex = 0
        Me.txtPROC_DATE_FROM.Value = Nothing
        '
        'dgvHist
        '
        Me.dgvHist.AllowUserToAddRows = False
        Me.dgvHist.AllowUserToDeleteRows = False
        Me.dgvHist.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvHist.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvHist.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colPROC_DATE_HIST, Me.colPROC_KBN_HIST, Me.colPROC_HIST, Me.colSURPLUS_GAKU, Me.colNYUKIN_GAKU, Me.colPAY_HENKIN, Me.colZANGAKU_HIST, Me.colDETAIL, Me.colSEQ_NO, Me.colNYUKIN_ITEM})
        Me.dgvHist.EnableHeadersVisualStyles = False
        Me.dgvHist.Location = New System.Drawing.Point(0, 90)
        Me.dgvHist.Name = "dgvHist"
        Me.dgvHist.ReadOnly = True
        Me.dgvHist.RowHeadersVisible = False
        Me.dgvHist.RowTemplate.Height = 25
        Me.dgvHist.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvHist.Size = New System.Drawing.Size(975, 400)
        Me.dgvHist.TabIndex = 0
        Me.dgvHist.TabStop = False
        '
        'colPROC_DATE_HIST
        '
        Me.colPROC_DATE_HIST.DataPropertyName = "SURPLUS_DATE"
        DataGridViewCellStyle4.Format = "d"
        DataGridViewCellStyle4.NullValue = Nothing
        Me.colPROC_DATE_HIST.DefaultCellStyle = DataGridViewCellStyle4
        Me.colPROC_DATE_HIST.HeaderText = "処理日付"
        Me.colPROC_DATE_HIST.Name = "colPROC_DATE_HIST"
        Me.colPROC_DATE_HIST.ReadOnly = True
        Me.colPROC_DATE_HIST.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPROC_DATE_HIST.Width = 90
        '
        'colPROC_KBN_HIST
        '
        Me.colPROC_KBN_HIST.DataPropertyName = "PROC_KBN"
        Me.colPROC_KBN_HIST.HeaderText = "処理区分"
        Me.colPROC_KBN_HIST.Name = "colPROC_KBN_HIST"
        Me.colPROC_KBN_HIST.ReadOnly = True
        Me.colPROC_KBN_HIST.Visible = False
        '
        'colPROC_HIST
        '
        Me.colPROC_HIST.DataPropertyName = "PROC_MEI"
        Me.colPROC_HIST.HeaderText = "処理"
        Me.colPROC_HIST.Name = "colPROC_HIST"
        Me.colPROC_HIST.ReadOnly = True
        Me.colPROC_HIST.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colPROC_HIST.Width = 90
        '
        'colSURPLUS_GAKU
        '
        Me.colSURPLUS_GAKU.DataPropertyName = "SURPLUS_GAKU"
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle5.Format = "#,0"
        Me.colSURPLUS_GAKU.DefaultCellStyle = DataGridViewCellStyle5
        Me.colSURPLUS_GAKU.HeaderText = "過剰金"
        Me.colSURPLUS_GAKU.Name = "colSURPLUS_GAKU"
        Me.colSURPLUS_GAKU.ReadOnly = True
        Me.colSURPLUS_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colSURPLUS_GAKU.Width = 90
        '
        'colNYUKIN_GAKU
        '
        Me.colNYUKIN_GAKU.DataPropertyName = "NYUKIN_GAKU"
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle6.Format = "#,0"
        Me.colNYUKIN_GAKU.DefaultCellStyle = DataGridViewCellStyle6
        Me.colNYUKIN_GAKU.HeaderText = "引当"
        Me.colNYUKIN_GAKU.Name = "colNYUKIN_GAKU"
        Me.colNYUKIN_GAKU.ReadOnly = True
        Me.colNYUKIN_GAKU.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colNYUKIN_GAKU.Width = 90
        '
        'colPAY_HENKIN
        '
        Me.colPAY_HENKIN.DataPropertyName = "PAY_HENKIN"
        DataGridViewCellStyle7.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle7.Format = "#,0"
        Me.colPAY_HENKIN.DefaultCellStyle = DataGridViewCellStyle7
        Me.colPAY_HENKIN.HeaderText = "支払・返金"
        Me.colPAY_HENKIN.Name = "colPAY_HENKIN"
        Me.colPAY_HENKIN.ReadOnly = True
        Me.colPAY_HENKIN.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'colZANGAKU_HIST
        '
        Me.colZANGAKU_HIST.DataPropertyName = "ZANGAKU"
        DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle8.Format = "#,0"
        Me.colZANGAKU_HIST.DefaultCellStyle = DataGridViewCellStyle8
        Me.colZANGAKU_HIST.HeaderText = "残額"
        Me.colZANGAKU_HIST.Name = "colZANGAKU_HIST"
        Me.colZANGAKU_HIST.ReadOnly = True
        Me.colZANGAKU_HIST.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colZANGAKU_HIST.Width = 90
        '
        'colDETAIL
        '
        Me.colDETAIL.DataPropertyName = "BIKO"
        Me.colDETAIL.HeaderText = "詳細"
        Me.colDETAIL.Name = "colDETAIL"
        Me.colDETAIL.ReadOnly = True
        Me.colDETAIL.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.colDETAIL.Width = 400
        '
        'colSEQ_NO
        '
        Me.colSEQ_NO.DataPropertyName = "SEQ_NO"
        Me.colSEQ_NO.HeaderText = "連番"
        Me.colSEQ_NO.Name = "colSEQ_NO"
        Me.colSEQ_NO.ReadOnly = True
        Me.colSEQ_NO.Visible = False
        '
        'colNYUKIN_ITEM
        '
        Me.colNYUKIN_ITEM.DataPropertyName = "NYUKIN_ITEM"
        Me.colNYUKIN_ITEM.HeaderText = "入金項目"
        Me.colNYUKIN_ITEM.Name = "colNYUKIN_ITEM"
        Me.colNYUKIN_ITEM.ReadOnly = True
        Me.colNYUKIN_ITEM.Visible = False
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(285, 64)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(460, 27)
        Me.lblKYS_MEI.TabIndex = 85
        Me.lblKYS_MEI.Text = "契約者名"
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'colSEIKYU_MEI
        '
        Me.colSEIKYU_MEI.DataPropertyName = "SEIKYU_MEI"
        Me.colSEIKYU_MEI.HeaderText = "請求者名"
        Me.colSEIKYU_MEI.Name = "colSEIKYU_MEI"
        Me.colSEIKYU_MEI.ReadOnly = True
        Me.colSEIKYU_MEI.Visible = False
        '
        'colDEPOSIT_DATE
        '
        Me.colDEPOSIT_DATE.DataPropertyName = "DEPOSIT_DATE"
        Me.colDEPOSIT_DATE.HeaderText = "預り日"
        Me.colDEPOSIT_DATE.Name = "colDEPOSIT_DATE"
        Me.colDEPOSIT_DATE.ReadOnly = True
        Me.colDEPOSIT_DATE.Width = 90
        '
        'colDEPOSIT_GAKU
        '
        Me.colDEPOSIT_GAKU.DataPropertyName = "DEPOSIT_GAKU"
        DataGridViewCellStyle9.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle9.Format = "#,0"
        Me.colDEPOSIT_GAKU.DefaultCellStyle = DataGridViewCellStyle9
        Me.colDEPOSIT_GAKU.HeaderText = "預り額"
        Me.colDEPOSIT_GAKU.Name = "colDEPOSIT_GAKU"
        Me.colDEPOSIT_GAKU.ReadOnly = True
        Me.colDEPOSIT_GAKU.Width = 90
        '
        'colPROC_GAKU_SUMI
        '
        Me.colPROC_GAKU_SUMI.DataPropertyName = "PROC_GAKU_SUMI"
        DataGridViewCellStyle10.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle10.Format = "#,0"
        Me.colPROC_GAKU_SUMI.DefaultCellStyle = DataGridViewCellStyle10
        Me.colPROC_GAKU_SUMI.HeaderText = "処理済額"
        Me.colPROC_GAKU_SUMI.Name = "colPROC_GAKU_SUMI"
        Me.colPROC_GAKU_SUMI.ReadOnly = True
        Me.colPROC_GAKU_SUMI.Width = 90
        '
        'colYOTEI_GAKU
        '
        Me.colYOTEI_GAKU.DataPropertyName = "YOTEI_GAKU"
        DataGridViewCellStyle11.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle11.Format = "#,0"
        Me.colYOTEI_GAKU.DefaultCellStyle = DataGridViewCellStyle11
        Me.colYOTEI_GAKU.HeaderText = "予定額"
        Me.colYOTEI_GAKU.Name = "colYOTEI_GAKU"
        Me.colYOTEI_GAKU.ReadOnly = True
        Me.colYOTEI_GAKU.Width = 90
        '
        'colZANGAKU
        '
        Me.colZANGAKU.DataPropertyName = "ZANGAKU"
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight
        DataGridViewCellStyle12.Format = "#,0"
        Me.colZANGAKU.DefaultCellStyle = DataGridViewCellStyle12
        Me.colZANGAKU.HeaderText = "残額"
        Me.colZANGAKU.Name = "colZANGAKU"
        Me.colZANGAKU.ReadOnly = True
        Me.colZANGAKU.Width = 90
        '
        'colBUKKEN_MEI
        '
        Me.colBUKKEN_MEI.DataPropertyName = "BUKKEN_MEI"
        Me.colBUKKEN_MEI.HeaderText = "物件"
        Me.colBUKKEN_MEI.Name = "colBUKKEN_MEI"
        Me.colBUKKEN_MEI.ReadOnly = True
        Me.colBUKKEN_MEI.Width = 200
        '
        'colROOM_NO
        '
        Me.colROOM_NO.DataPropertyName = "ROOM_NO"
        Me.colROOM_NO.HeaderText = "部屋"
        Me.colROOM_NO.Name = "colROOM_NO"
        Me.colROOM_NO.ReadOnly = True
        '
        'colTANTO_MEI_DETAIL
        '
        Me.colTANTO_MEI_DETAIL.DataPropertyName = "TANTO_MEI"
        Me.colTANTO_MEI_DETAIL.HeaderText = "担当"
        Me.colTANTO_MEI_DETAIL.Name = "colTANTO_MEI_DETAIL"
        Me.colTANTO_MEI_DETAIL.ReadOnly = True
        Me.colTANTO_MEI_DETAIL.Width = 150
        '
        'colBIKO1
        '
        Me.colBIKO1.DataPropertyName = "BIKO"
        Me.colBIKO1.HeaderText = "備考"
        Me.colBIKO1.Name = "colBIKO1"
        Me.colBIKO1.ReadOnly = True
        Me.colBIKO1.Width = 400
        '
        'colSURPLUS_ID
        '
        Me.colSURPLUS_ID.DataPropertyName = "SURPLUS_ID"
        Me.colSURPLUS_ID.HeaderText = "過剰金ID"
        Me.colSURPLUS_ID.Name = "colSURPLUS_ID"
        Me.colSURPLUS_ID.ReadOnly = True
        '
        'colBUKKEN_ID
        '
        Me.colBUKKEN_ID.DataPropertyName = "BUKKEN_ID"
        Me.colBUKKEN_ID.HeaderText = "物件ID"
        Me.colBUKKEN_ID.Name = "colBUKKEN_ID"
        Me.colBUKKEN_ID.ReadOnly = True
        Me.colBUKKEN_ID.Visible = False
        '
        'colROOM_ID
        '
        Me.colROOM_ID.DataPropertyName = "ROOM_ID"
        Me.colROOM_ID.HeaderText = "部屋ID"
        Me.colROOM_ID.Name = "colROOM_ID"
        Me.colROOM_ID.ReadOnly = True
        Me.colROOM_ID.Visible = False
        '
        'colKEIYAKU_ID
        '
        Me.colKEIYAKU_ID.DataPropertyName = "KEIYAKU_ID"
        Me.colKEIYAKU_ID.HeaderText = "契約ID"
        Me.colKEIYAKU_ID.Name = "colKEIYAKU_ID"
        Me.colKEIYAKU_ID.ReadOnly = True
        Me.colKEIYAKU_ID.Visible = False
        '
        'colKY_SEQ
        '
        Me.colKY_SEQ.DataPropertyName = "KY_SEQ"
        Me.colKY_SEQ.HeaderText = "契約連番"
        Me.colKY_SEQ.Name = "colKY_SEQ"
        Me.colKY_SEQ.ReadOnly = True
        Me.colKY_SEQ.Visible = False
        '
        'frmKazyoDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(1264, 661)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.tabMain)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKazyoDetail"
        Me.Text = "過剰金詳細"
        Me.tabMain.ResumeLayout(False)
        Me.tabSurplus.ResumeLayout(False)
        Me.tabSurplus.PerformLayout()
        CType(Me.dgvYotei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvDetail, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tabHist.ResumeLayout(False)
        CType(Me.dgvHist, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents tabMain As TabControl
    Friend WithEvents tabSurplus As TabPage
    Friend WithEvents tabHist As TabPage
    Friend WithEvents btnPay As Button
    Friend WithEvents btnHenkin As Button
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents dgvYotei As DataGridView
    Friend WithEvents Label2 As Label
    Friend WithEvents dgvDetail As DataGridView
    Friend WithEvents btnDelEnt As Button
    Friend WithEvents btnUpdEnt As Button
    Friend WithEvents btnInsEnt As Button
    Friend WithEvents dgvHist As DataGridView
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtPROC_DATE_TO As NullableDateTimePicker2
    Friend WithEvents txtPROC_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents txtZANGAKU As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtYOTEI_TOTAL As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents btnSearch As Button
    Friend WithEvents colPAY_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colPROC_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colPAYEE_KBN As DataGridViewTextBoxColumn
    Friend WithEvents colPAYEE_ID As DataGridViewTextBoxColumn
    Friend WithEvents colPAYEE_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_TANTO_ID As DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI2 As DataGridViewTextBoxColumn
    Friend WithEvents colBIKO2 As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_ID_YOTEI As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_ID As DataGridViewTextBoxColumn
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents colPROC_DATE_HIST As DataGridViewTextBoxColumn
    Friend WithEvents colPROC_KBN_HIST As DataGridViewTextBoxColumn
    Friend WithEvents colPROC_HIST As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colPAY_HENKIN As DataGridViewTextBoxColumn
    Friend WithEvents colZANGAKU_HIST As DataGridViewTextBoxColumn
    Friend WithEvents colDETAIL As DataGridViewTextBoxColumn
    Friend WithEvents colSEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colNYUKIN_ITEM As DataGridViewTextBoxColumn
    Friend WithEvents colSEIKYU_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colDEPOSIT_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colPROC_GAKU_SUMI As DataGridViewTextBoxColumn
    Friend WithEvents colYOTEI_GAKU As DataGridViewTextBoxColumn
    Friend WithEvents colZANGAKU As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_NO As DataGridViewTextBoxColumn
    Friend WithEvents colTANTO_MEI_DETAIL As DataGridViewTextBoxColumn
    Friend WithEvents colBIKO1 As DataGridViewTextBoxColumn
    Friend WithEvents colSURPLUS_ID As DataGridViewTextBoxColumn
    Friend WithEvents colBUKKEN_ID As DataGridViewTextBoxColumn
    Friend WithEvents colROOM_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKEIYAKU_ID As DataGridViewTextBoxColumn
    Friend WithEvents colKY_SEQ As DataGridViewTextBoxColumn
End Class
