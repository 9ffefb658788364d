<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKoteiKoujoEnt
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
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFIX_KOUJO_ID = New System.Windows.Forms.TextBox()
        Me.txtKOUJO_DATE_FROM = New REMS.NullableDateTimePicker2()
        Me.txtKOUJO_DATE_TO = New REMS.NullableDateTimePicker2()
        Me.cmbKOUJO_ITEM = New System.Windows.Forms.ComboBox()
        Me.cmbTAX_KBN = New System.Windows.Forms.ComboBox()
        Me.cmbTAX_RATE = New System.Windows.Forms.ComboBox()
        Me.txtKOUJO_GAKU = New System.Windows.Forms.TextBox()
        Me.txtTAX_GAKU = New System.Windows.Forms.TextBox()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(336, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 13
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(457, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 14
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(462, 364)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New System.Drawing.Size(100, 27)
        Me.lblROOM_ID.TabIndex = 10
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblROOM_ID.Visible = False
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.Enabled = False
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 20
        Me.lstROOM_NO.Location = New System.Drawing.Point(305, 364)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 11
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Enabled = False
        Me.btnLst.Location = New System.Drawing.Point(305, 364)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 10
        Me.btnLst.Text = "▲"
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 364)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(120, 27)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "部屋番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Enabled = False
        Me.txtROOM_NO.Location = New System.Drawing.Point(151, 364)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(148, 27)
        Me.txtROOM_NO.TabIndex = 9
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(289, 331)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(273, 27)
        Me.lblBUKKEN_MEI.TabIndex = 8
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 331)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(120, 27)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "物件番号"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(256, 331)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 8
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(151, 331)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(99, 27)
        Me.txtBUKKEN_NO.TabIndex = 7
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(120, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "固定控除ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtFIX_KOUJO_ID
        '
        Me.txtFIX_KOUJO_ID.Enabled = False
        Me.txtFIX_KOUJO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFIX_KOUJO_ID.Location = New System.Drawing.Point(151, 64)
        Me.txtFIX_KOUJO_ID.MaxLength = 9
        Me.txtFIX_KOUJO_ID.Name = "txtFIX_KOUJO_ID"
        Me.txtFIX_KOUJO_ID.Size = New System.Drawing.Size(99, 27)
        Me.txtFIX_KOUJO_ID.TabIndex = 0
        Me.txtFIX_KOUJO_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKOUJO_DATE_FROM
        '
        Me.txtKOUJO_DATE_FROM.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKOUJO_DATE_FROM.Location = New System.Drawing.Point(151, 97)
        Me.txtKOUJO_DATE_FROM.Name = "txtKOUJO_DATE_FROM"
        Me.txtKOUJO_DATE_FROM.Size = New System.Drawing.Size(132, 27)
        Me.txtKOUJO_DATE_FROM.TabIndex = 0
        Me.txtKOUJO_DATE_FROM.Value = Nothing
        '
        'txtKOUJO_DATE_TO
        '
        Me.txtKOUJO_DATE_TO.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtKOUJO_DATE_TO.Location = New System.Drawing.Point(151, 130)
        Me.txtKOUJO_DATE_TO.Name = "txtKOUJO_DATE_TO"
        Me.txtKOUJO_DATE_TO.Size = New System.Drawing.Size(132, 27)
        Me.txtKOUJO_DATE_TO.TabIndex = 1
        Me.txtKOUJO_DATE_TO.Value = Nothing
        '
        'cmbKOUJO_ITEM
        '
        Me.cmbKOUJO_ITEM.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKOUJO_ITEM.FormattingEnabled = True
        Me.cmbKOUJO_ITEM.Location = New System.Drawing.Point(151, 163)
        Me.cmbKOUJO_ITEM.Name = "cmbKOUJO_ITEM"
        Me.cmbKOUJO_ITEM.Size = New System.Drawing.Size(165, 28)
        Me.cmbKOUJO_ITEM.TabIndex = 2
        '
        'cmbTAX_KBN
        '
        Me.cmbTAX_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_KBN.FormattingEnabled = True
        Me.cmbTAX_KBN.Location = New System.Drawing.Point(151, 230)
        Me.cmbTAX_KBN.Name = "cmbTAX_KBN"
        Me.cmbTAX_KBN.Size = New System.Drawing.Size(132, 28)
        Me.cmbTAX_KBN.TabIndex = 4
        '
        'cmbTAX_RATE
        '
        Me.cmbTAX_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_RATE.FormattingEnabled = True
        Me.cmbTAX_RATE.Location = New System.Drawing.Point(151, 264)
        Me.cmbTAX_RATE.Name = "cmbTAX_RATE"
        Me.cmbTAX_RATE.Size = New System.Drawing.Size(132, 28)
        Me.cmbTAX_RATE.TabIndex = 5
        '
        'txtKOUJO_GAKU
        '
        Me.txtKOUJO_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKOUJO_GAKU.Location = New System.Drawing.Point(151, 197)
        Me.txtKOUJO_GAKU.MaxLength = 9
        Me.txtKOUJO_GAKU.Name = "txtKOUJO_GAKU"
        Me.txtKOUJO_GAKU.Size = New System.Drawing.Size(99, 27)
        Me.txtKOUJO_GAKU.TabIndex = 3
        Me.txtKOUJO_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtTAX_GAKU
        '
        Me.txtTAX_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTAX_GAKU.Location = New System.Drawing.Point(151, 298)
        Me.txtTAX_GAKU.MaxLength = 9
        Me.txtTAX_GAKU.Name = "txtTAX_GAKU"
        Me.txtTAX_GAKU.Size = New System.Drawing.Size(99, 27)
        Me.txtTAX_GAKU.TabIndex = 6
        Me.txtTAX_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBIKO
        '
        Me.txtBIKO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBIKO.Location = New System.Drawing.Point(151, 397)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(411, 27)
        Me.txtBIKO.TabIndex = 12
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 97)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(120, 27)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "控除年月日From"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 130)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(120, 27)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "控除年月日To"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 163)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(120, 28)
        Me.Label9.TabIndex = 2
        Me.Label9.Text = "控除項目"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(25, 197)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 27)
        Me.Label10.TabIndex = 3
        Me.Label10.Text = "控除額"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(25, 230)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(120, 28)
        Me.Label11.TabIndex = 4
        Me.Label11.Text = "税区分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(25, 264)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(120, 28)
        Me.Label12.TabIndex = 5
        Me.Label12.Text = "税率"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(25, 298)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(120, 27)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "税額"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(25, 397)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(120, 27)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "備考"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(462, 298)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(100, 27)
        Me.lblBUKKEN_ID.TabIndex = 79
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBUKKEN_ID.Visible = False
        '
        'frmKoteiKoujoEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(584, 501)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtBIKO)
        Me.Controls.Add(Me.txtTAX_GAKU)
        Me.Controls.Add(Me.txtKOUJO_GAKU)
        Me.Controls.Add(Me.cmbTAX_RATE)
        Me.Controls.Add(Me.cmbTAX_KBN)
        Me.Controls.Add(Me.cmbKOUJO_ITEM)
        Me.Controls.Add(Me.txtKOUJO_DATE_TO)
        Me.Controls.Add(Me.txtKOUJO_DATE_FROM)
        Me.Controls.Add(Me.txtFIX_KOUJO_ID)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmKoteiKoujoEnt"
        Me.Text = "固定控除登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents btnBukken As Button
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFIX_KOUJO_ID As TextBox
    Friend WithEvents txtKOUJO_DATE_FROM As NullableDateTimePicker2
    Friend WithEvents txtKOUJO_DATE_TO As NullableDateTimePicker2
    Friend WithEvents cmbKOUJO_ITEM As ComboBox
    Friend WithEvents cmbTAX_KBN As ComboBox
    Friend WithEvents cmbTAX_RATE As ComboBox
    Friend WithEvents txtKOUJO_GAKU As TextBox
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents lblBUKKEN_ID As Label
End Class
