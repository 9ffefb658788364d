<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHenkinEnt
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
        btnExc = New Button()
        btnEnd = New Button()
        txtBIKO = New TextBox()
        Label10 = New Label()
        txtKY_SEQ = New TextBox()
        txtREPAY_YOTEI_DATE = New NullableDateTimePicker2()
        txtREPAY_ID = New TextBox()
        lblROOM_ID = New Label()
        lblBUKKEN_ID = New Label()
        lstROOM_NO = New ListBox()
        btnLst = New Button()
        Label15 = New Label()
        txtTAX_GAKU = New TextBox()
        Label14 = New Label()
        cmbTAX_RATE = New ComboBox()
        Label13 = New Label()
        cmbTAX_KBN = New ComboBox()
        Label12 = New Label()
        txtREPAY_GAKU = New TextBox()
        Label11 = New Label()
        cmbREPAY_ITEM = New ComboBox()
        lblREPAYSAKI_MEI = New Label()
        btnRepaysaki = New Button()
        Label9 = New Label()
        txtREPAYSAKI_ID = New TextBox()
        Label8 = New Label()
        grpREPAY_KBN = New GroupBox()
        optGyosha = New RadioButton()
        optYanushi = New RadioButton()
        optKys = New RadioButton()
        Label7 = New Label()
        txtROOM_NO = New TextBox()
        lblBUKKEN_MEI = New Label()
        Label5 = New Label()
        btnBukken = New Button()
        txtBUKKEN_NO = New TextBox()
        btnKeiyaku = New Button()
        Label4 = New Label()
        txtKEIYAKU_ID = New TextBox()
        Label3 = New Label()
        Label1 = New Label()
        lblSURPLUS_ID = New Label()
        lblSURPLUS_GAKU = New Label()
        grpREPAY_KBN.SuspendLayout()
        SuspendLayout()
        ' 
        ' btnExc
        ' 
        btnExc.BackColor = Color.Crimson
        btnExc.BackgroundImageLayout = ImageLayout.Center
        btnExc.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnExc.ForeColor = SystemColors.ButtonHighlight
        btnExc.Location = New Point(337, 11)
        btnExc.Margin = New Padding(2)
        btnExc.Name = "btnExc"
        btnExc.Size = New Size(105, 35)
        btnExc.TabIndex = 18
        btnExc.Text = "実行"
        btnExc.TextAlign = ContentAlignment.BottomCenter
        btnExc.UseVisualStyleBackColor = False
        ' 
        ' btnEnd
        ' 
        btnEnd.BackColor = Color.LightSeaGreen
        btnEnd.BackgroundImageLayout = ImageLayout.Center
        btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnEnd.ForeColor = SystemColors.ButtonHighlight
        btnEnd.Location = New Point(458, 11)
        btnEnd.Margin = New Padding(2)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 19
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' txtBIKO
        ' 
        txtBIKO.ImeMode = ImeMode.Hiragana
        txtBIKO.Location = New Point(141, 461)
        txtBIKO.Margin = New Padding(2)
        txtBIKO.MaxLength = 100
        txtBIKO.Name = "txtBIKO"
        txtBIKO.Size = New Size(422, 27)
        txtBIKO.TabIndex = 17
        ' 
        ' Label10
        ' 
        Label10.Location = New Point(25, 461)
        Label10.Name = "Label10"
        Label10.Size = New Size(86, 27)
        Label10.TabIndex = 17
        Label10.Text = "備考"
        Label10.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKY_SEQ
        ' 
        txtKY_SEQ.ImeMode = ImeMode.Disable
        txtKY_SEQ.Location = New Point(277, 165)
        txtKY_SEQ.MaxLength = 9
        txtKY_SEQ.Name = "txtKY_SEQ"
        txtKY_SEQ.Size = New Size(102, 27)
        txtKY_SEQ.TabIndex = 4
        txtKY_SEQ.TextAlign = HorizontalAlignment.Right
        txtKY_SEQ.Visible = False
        ' 
        ' txtREPAY_YOTEI_DATE
        ' 
        txtREPAY_YOTEI_DATE.Format = DateTimePickerFormat.Custom
        txtREPAY_YOTEI_DATE.Location = New Point(140, 97)
        txtREPAY_YOTEI_DATE.Name = "txtREPAY_YOTEI_DATE"
        txtREPAY_YOTEI_DATE.Size = New Size(131, 27)
        txtREPAY_YOTEI_DATE.TabIndex = 1
        txtREPAY_YOTEI_DATE.Value = Nothing
        ' 
        ' txtREPAY_ID
        ' 
        txtREPAY_ID.Enabled = False
        txtREPAY_ID.ImeMode = ImeMode.Disable
        txtREPAY_ID.Location = New Point(140, 64)
        txtREPAY_ID.MaxLength = 9
        txtREPAY_ID.Name = "txtREPAY_ID"
        txtREPAY_ID.Size = New Size(101, 27)
        txtREPAY_ID.TabIndex = 0
        txtREPAY_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' lblROOM_ID
        ' 
        lblROOM_ID.BorderStyle = BorderStyle.FixedSingle
        lblROOM_ID.Location = New Point(471, 266)
        lblROOM_ID.Name = "lblROOM_ID"
        lblROOM_ID.Size = New Size(91, 27)
        lblROOM_ID.TabIndex = 10
        lblROOM_ID.Text = "部屋ID"
        lblROOM_ID.Visible = False
        ' 
        ' lblBUKKEN_ID
        ' 
        lblBUKKEN_ID.BorderStyle = BorderStyle.FixedSingle
        lblBUKKEN_ID.Location = New Point(438, 165)
        lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        lblBUKKEN_ID.Size = New Size(91, 27)
        lblBUKKEN_ID.TabIndex = 73
        lblBUKKEN_ID.Text = "物件ID"
        lblBUKKEN_ID.Visible = False
        ' 
        ' lstROOM_NO
        ' 
        lstROOM_NO.FormattingEnabled = True
        lstROOM_NO.ItemHeight = 20
        lstROOM_NO.Location = New Point(309, 264)
        lstROOM_NO.Name = "lstROOM_NO"
        lstROOM_NO.Size = New Size(151, 4)
        lstROOM_NO.TabIndex = 11
        lstROOM_NO.Visible = False
        ' 
        ' btnLst
        ' 
        btnLst.Location = New Point(309, 264)
        btnLst.Name = "btnLst"
        btnLst.Size = New Size(27, 27)
        btnLst.TabIndex = 10
        btnLst.Text = "▲"
        btnLst.UseVisualStyleBackColor = True
        ' 
        ' Label15
        ' 
        Label15.Location = New Point(25, 429)
        Label15.Name = "Label15"
        Label15.Size = New Size(86, 27)
        Label15.TabIndex = 16
        Label15.Text = "税額"
        Label15.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtTAX_GAKU
        ' 
        txtTAX_GAKU.ImeMode = ImeMode.Disable
        txtTAX_GAKU.Location = New Point(141, 429)
        txtTAX_GAKU.MaxLength = 9
        txtTAX_GAKU.Name = "txtTAX_GAKU"
        txtTAX_GAKU.Size = New Size(100, 27)
        txtTAX_GAKU.TabIndex = 16
        txtTAX_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label14
        ' 
        Label14.Location = New Point(25, 396)
        Label14.Name = "Label14"
        Label14.Size = New Size(86, 28)
        Label14.TabIndex = 15
        Label14.Text = "税率"
        Label14.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmbTAX_RATE
        ' 
        cmbTAX_RATE.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTAX_RATE.FormattingEnabled = True
        cmbTAX_RATE.Location = New Point(141, 396)
        cmbTAX_RATE.Name = "cmbTAX_RATE"
        cmbTAX_RATE.Size = New Size(130, 28)
        cmbTAX_RATE.TabIndex = 15
        ' 
        ' Label13
        ' 
        Label13.Location = New Point(25, 363)
        Label13.Name = "Label13"
        Label13.Size = New Size(86, 28)
        Label13.TabIndex = 14
        Label13.Text = "税区分"
        Label13.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmbTAX_KBN
        ' 
        cmbTAX_KBN.DropDownStyle = ComboBoxStyle.DropDownList
        cmbTAX_KBN.FormattingEnabled = True
        cmbTAX_KBN.Location = New Point(141, 363)
        cmbTAX_KBN.Name = "cmbTAX_KBN"
        cmbTAX_KBN.Size = New Size(130, 28)
        cmbTAX_KBN.TabIndex = 14
        ' 
        ' Label12
        ' 
        Label12.Location = New Point(25, 330)
        Label12.Name = "Label12"
        Label12.Size = New Size(86, 27)
        Label12.TabIndex = 13
        Label12.Text = "返金額"
        Label12.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtREPAY_GAKU
        ' 
        txtREPAY_GAKU.ImeMode = ImeMode.Disable
        txtREPAY_GAKU.Location = New Point(141, 330)
        txtREPAY_GAKU.MaxLength = 9
        txtREPAY_GAKU.Name = "txtREPAY_GAKU"
        txtREPAY_GAKU.Size = New Size(100, 27)
        txtREPAY_GAKU.TabIndex = 13
        txtREPAY_GAKU.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label11
        ' 
        Label11.Location = New Point(25, 297)
        Label11.Name = "Label11"
        Label11.Size = New Size(86, 28)
        Label11.TabIndex = 12
        Label11.Text = "返金項目"
        Label11.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' cmbREPAY_ITEM
        ' 
        cmbREPAY_ITEM.DropDownStyle = ComboBoxStyle.DropDownList
        cmbREPAY_ITEM.FormattingEnabled = True
        cmbREPAY_ITEM.Location = New Point(141, 297)
        cmbREPAY_ITEM.Name = "cmbREPAY_ITEM"
        cmbREPAY_ITEM.Size = New Size(162, 28)
        cmbREPAY_ITEM.TabIndex = 12
        ' 
        ' lblREPAYSAKI_MEI
        ' 
        lblREPAYSAKI_MEI.BorderStyle = BorderStyle.FixedSingle
        lblREPAYSAKI_MEI.Location = New Point(277, 198)
        lblREPAYSAKI_MEI.Name = "lblREPAYSAKI_MEI"
        lblREPAYSAKI_MEI.Padding = New Padding(1)
        lblREPAYSAKI_MEI.Size = New Size(285, 27)
        lblREPAYSAKI_MEI.TabIndex = 6
        lblREPAYSAKI_MEI.Text = "返金先名"
        lblREPAYSAKI_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnRepaysaki
        ' 
        btnRepaysaki.FlatStyle = FlatStyle.System
        btnRepaysaki.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnRepaysaki.Location = New Point(244, 198)
        btnRepaysaki.Name = "btnRepaysaki"
        btnRepaysaki.Size = New Size(27, 27)
        btnRepaysaki.TabIndex = 6
        btnRepaysaki.Text = "🔍"
        btnRepaysaki.TextAlign = ContentAlignment.BottomCenter
        btnRepaysaki.UseVisualStyleBackColor = True
        ' 
        ' Label9
        ' 
        Label9.Location = New Point(25, 198)
        Label9.Name = "Label9"
        Label9.Size = New Size(86, 27)
        Label9.TabIndex = 5
        Label9.Text = "返金先ID"
        Label9.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtREPAYSAKI_ID
        ' 
        txtREPAYSAKI_ID.ImeMode = ImeMode.Disable
        txtREPAYSAKI_ID.Location = New Point(141, 198)
        txtREPAYSAKI_ID.MaxLength = 9
        txtREPAYSAKI_ID.Name = "txtREPAYSAKI_ID"
        txtREPAYSAKI_ID.Size = New Size(100, 27)
        txtREPAYSAKI_ID.TabIndex = 5
        txtREPAYSAKI_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label8
        ' 
        Label8.Location = New Point(25, 131)
        Label8.Name = "Label8"
        Label8.Size = New Size(86, 27)
        Label8.TabIndex = 2
        Label8.Text = "返金区分"
        Label8.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' grpREPAY_KBN
        ' 
        grpREPAY_KBN.Controls.Add(optGyosha)
        grpREPAY_KBN.Controls.Add(optYanushi)
        grpREPAY_KBN.Controls.Add(optKys)
        grpREPAY_KBN.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        grpREPAY_KBN.Location = New Point(141, 121)
        grpREPAY_KBN.Margin = New Padding(0)
        grpREPAY_KBN.Name = "grpREPAY_KBN"
        grpREPAY_KBN.Size = New Size(271, 40)
        grpREPAY_KBN.TabIndex = 2
        grpREPAY_KBN.TabStop = False
        ' 
        ' optGyosha
        ' 
        optGyosha.AutoSize = True
        optGyosha.Location = New Point(206, 13)
        optGyosha.Name = "optGyosha"
        optGyosha.Size = New Size(50, 22)
        optGyosha.TabIndex = 2
        optGyosha.Text = "業者"
        optGyosha.UseVisualStyleBackColor = True
        ' 
        ' optYanushi
        ' 
        optYanushi.AutoSize = True
        optYanushi.Location = New Point(112, 13)
        optYanushi.Name = "optYanushi"
        optYanushi.Size = New Size(50, 22)
        optYanushi.TabIndex = 1
        optYanushi.Text = "家主"
        optYanushi.UseVisualStyleBackColor = True
        ' 
        ' optKys
        ' 
        optKys.AutoSize = True
        optKys.Checked = True
        optKys.Location = New Point(6, 13)
        optKys.Name = "optKys"
        optKys.Size = New Size(62, 22)
        optKys.TabIndex = 0
        optKys.TabStop = True
        optKys.Text = "契約者"
        optKys.UseVisualStyleBackColor = True
        ' 
        ' Label7
        ' 
        Label7.Location = New Point(25, 264)
        Label7.Name = "Label7"
        Label7.Size = New Size(86, 27)
        Label7.TabIndex = 9
        Label7.Text = "部屋番号"
        Label7.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtROOM_NO
        ' 
        txtROOM_NO.Location = New Point(141, 264)
        txtROOM_NO.Margin = New Padding(3, 3, 3, 0)
        txtROOM_NO.MaxLength = 16
        txtROOM_NO.Name = "txtROOM_NO"
        txtROOM_NO.Size = New Size(162, 27)
        txtROOM_NO.TabIndex = 9
        ' 
        ' lblBUKKEN_MEI
        ' 
        lblBUKKEN_MEI.BorderStyle = BorderStyle.FixedSingle
        lblBUKKEN_MEI.Location = New Point(277, 231)
        lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        lblBUKKEN_MEI.Padding = New Padding(1)
        lblBUKKEN_MEI.Size = New Size(285, 27)
        lblBUKKEN_MEI.TabIndex = 8
        lblBUKKEN_MEI.Text = "物件名"
        lblBUKKEN_MEI.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label5
        ' 
        Label5.Location = New Point(25, 231)
        Label5.Name = "Label5"
        Label5.Size = New Size(86, 27)
        Label5.TabIndex = 7
        Label5.Text = "物件番号"
        Label5.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' btnBukken
        ' 
        btnBukken.FlatStyle = FlatStyle.System
        btnBukken.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnBukken.Location = New Point(244, 231)
        btnBukken.Name = "btnBukken"
        btnBukken.Size = New Size(27, 27)
        btnBukken.TabIndex = 8
        btnBukken.Text = "🔍"
        btnBukken.TextAlign = ContentAlignment.BottomCenter
        btnBukken.UseVisualStyleBackColor = True
        ' 
        ' txtBUKKEN_NO
        ' 
        txtBUKKEN_NO.ImeMode = ImeMode.Disable
        txtBUKKEN_NO.Location = New Point(141, 231)
        txtBUKKEN_NO.MaxLength = 9
        txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        txtBUKKEN_NO.Size = New Size(100, 27)
        txtBUKKEN_NO.TabIndex = 7
        txtBUKKEN_NO.TextAlign = HorizontalAlignment.Right
        ' 
        ' btnKeiyaku
        ' 
        btnKeiyaku.FlatStyle = FlatStyle.System
        btnKeiyaku.Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        btnKeiyaku.Location = New Point(244, 165)
        btnKeiyaku.Name = "btnKeiyaku"
        btnKeiyaku.Size = New Size(27, 27)
        btnKeiyaku.TabIndex = 4
        btnKeiyaku.Text = "🔍"
        btnKeiyaku.TextAlign = ContentAlignment.BottomCenter
        btnKeiyaku.UseVisualStyleBackColor = True
        ' 
        ' Label4
        ' 
        Label4.Location = New Point(25, 165)
        Label4.Name = "Label4"
        Label4.Size = New Size(86, 27)
        Label4.TabIndex = 3
        Label4.Text = "契約ID"
        Label4.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtKEIYAKU_ID
        ' 
        txtKEIYAKU_ID.ImeMode = ImeMode.Disable
        txtKEIYAKU_ID.Location = New Point(141, 165)
        txtKEIYAKU_ID.MaxLength = 9
        txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        txtKEIYAKU_ID.Size = New Size(100, 27)
        txtKEIYAKU_ID.TabIndex = 3
        txtKEIYAKU_ID.TextAlign = HorizontalAlignment.Right
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(25, 97)
        Label3.Name = "Label3"
        Label3.Size = New Size(86, 27)
        Label3.TabIndex = 1
        Label3.Text = "返金予定日"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(25, 64)
        Label1.Name = "Label1"
        Label1.Size = New Size(86, 27)
        Label1.TabIndex = 0
        Label1.Text = "返金ID"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' lblSURPLUS_ID
        ' 
        lblSURPLUS_ID.BorderStyle = BorderStyle.FixedSingle
        lblSURPLUS_ID.Location = New Point(25, 21)
        lblSURPLUS_ID.Name = "lblSURPLUS_ID"
        lblSURPLUS_ID.Size = New Size(86, 25)
        lblSURPLUS_ID.TabIndex = 104
        lblSURPLUS_ID.Text = "過剰金ID"
        lblSURPLUS_ID.Visible = False
        ' 
        ' lblSURPLUS_GAKU
        ' 
        lblSURPLUS_GAKU.BorderStyle = BorderStyle.FixedSingle
        lblSURPLUS_GAKU.Location = New Point(141, 21)
        lblSURPLUS_GAKU.Name = "lblSURPLUS_GAKU"
        lblSURPLUS_GAKU.Size = New Size(86, 25)
        lblSURPLUS_GAKU.TabIndex = 105
        lblSURPLUS_GAKU.Text = "過剰金"
        lblSURPLUS_GAKU.Visible = False
        ' 
        ' frmHenkinEnt
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(584, 506)
        Controls.Add(lstROOM_NO)
        Controls.Add(lblSURPLUS_GAKU)
        Controls.Add(lblSURPLUS_ID)
        Controls.Add(txtBIKO)
        Controls.Add(Label10)
        Controls.Add(txtKY_SEQ)
        Controls.Add(txtREPAY_YOTEI_DATE)
        Controls.Add(txtREPAY_ID)
        Controls.Add(lblROOM_ID)
        Controls.Add(lblBUKKEN_ID)
        Controls.Add(btnLst)
        Controls.Add(Label15)
        Controls.Add(txtTAX_GAKU)
        Controls.Add(Label14)
        Controls.Add(cmbTAX_RATE)
        Controls.Add(Label13)
        Controls.Add(cmbTAX_KBN)
        Controls.Add(Label12)
        Controls.Add(txtREPAY_GAKU)
        Controls.Add(Label11)
        Controls.Add(cmbREPAY_ITEM)
        Controls.Add(lblREPAYSAKI_MEI)
        Controls.Add(btnRepaysaki)
        Controls.Add(Label9)
        Controls.Add(txtREPAYSAKI_ID)
        Controls.Add(Label8)
        Controls.Add(grpREPAY_KBN)
        Controls.Add(Label7)
        Controls.Add(txtROOM_NO)
        Controls.Add(lblBUKKEN_MEI)
        Controls.Add(Label5)
        Controls.Add(btnBukken)
        Controls.Add(txtBUKKEN_NO)
        Controls.Add(btnKeiyaku)
        Controls.Add(Label4)
        Controls.Add(txtKEIYAKU_ID)
        Controls.Add(Label3)
        Controls.Add(Label1)
        Controls.Add(btnExc)
        Controls.Add(btnEnd)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmHenkinEnt"
        Text = "返金登録"
        grpREPAY_KBN.ResumeLayout(False)
        grpREPAY_KBN.PerformLayout()
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtKY_SEQ As TextBox
    Friend WithEvents txtREPAY_YOTEI_DATE As NullableDateTimePicker2
    Friend WithEvents txtREPAY_ID As TextBox
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents Label15 As Label
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbTAX_RATE As ComboBox
    Friend WithEvents Label13 As Label
    Friend WithEvents cmbTAX_KBN As ComboBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtREPAY_GAKU As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbREPAY_ITEM As ComboBox
    Friend WithEvents lblREPAYSAKI_MEI As Label
    Friend WithEvents btnRepaysaki As Button
    Friend WithEvents Label9 As Label
    Friend WithEvents txtREPAYSAKI_ID As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents grpREPAY_KBN As GroupBox
    Friend WithEvents optGyosha As RadioButton
    Friend WithEvents optYanushi As RadioButton
    Friend WithEvents optKys As RadioButton
    Friend WithEvents Label7 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnBukken As Button
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnKeiyaku As Button
    Friend WithEvents Label4 As Label
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblSURPLUS_ID As Label
    Friend WithEvents lblSURPLUS_GAKU As Label
End Class
