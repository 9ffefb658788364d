<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKazyoEnt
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
        Me.btnTanto = New System.Windows.Forms.Button()
        Me.txtKYS_ID = New System.Windows.Forms.TextBox()
        Me.txtROOM_NO = New System.Windows.Forms.TextBox()
        Me.txtBUKKEN_NO = New System.Windows.Forms.TextBox()
        Me.txtKEIYAKU_ID = New System.Windows.Forms.TextBox()
        Me.txtBIKO = New System.Windows.Forms.TextBox()
        Me.txtTANTO_ID = New System.Windows.Forms.TextBox()
        Me.cmbNYUKIN_KBN = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtDEPOSIT_GAKU = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnKeiyaku = New System.Windows.Forms.Button()
        Me.btnBukken = New System.Windows.Forms.Button()
        Me.btnKys = New System.Windows.Forms.Button()
        Me.lblBUKKEN_MEI = New System.Windows.Forms.Label()
        Me.lblKYS_MEI = New System.Windows.Forms.Label()
        Me.lstROOM_NO = New System.Windows.Forms.ListBox()
        Me.btnLst = New System.Windows.Forms.Button()
        Me.txtDEPOSIT_DATE = New REMS.NullableDateTimePicker2()
        Me.lblTANTO_MEI = New System.Windows.Forms.Label()
        Me.lblBUKKEN_ID = New System.Windows.Forms.Label()
        Me.lblROOM_ID = New System.Windows.Forms.Label()
        Me.lblKY_SEQ = New System.Windows.Forms.Label()
        Me.txtNYUKIN_ID = New System.Windows.Forms.TextBox()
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
        Me.btnExc.TabIndex = 15
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleRight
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
        Me.btnEnd.TabIndex = 16
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnTanto
        '
        Me.btnTanto.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnTanto.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTanto.Location = New System.Drawing.Point(302, 163)
        Me.btnTanto.Name = "btnTanto"
        Me.btnTanto.Size = New System.Drawing.Size(27, 27)
        Me.btnTanto.TabIndex = 4
        Me.btnTanto.Text = "🔍"
        Me.btnTanto.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnTanto.UseVisualStyleBackColor = True
        '
        'txtKYS_ID
        '
        Me.txtKYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKYS_ID.Location = New System.Drawing.Point(130, 329)
        Me.txtKYS_ID.MaxLength = 9
        Me.txtKYS_ID.Name = "txtKYS_ID"
        Me.txtKYS_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKYS_ID.TabIndex = 13
        Me.txtKYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtROOM_NO
        '
        Me.txtROOM_NO.Location = New System.Drawing.Point(130, 296)
        Me.txtROOM_NO.MaxLength = 16
        Me.txtROOM_NO.Name = "txtROOM_NO"
        Me.txtROOM_NO.Size = New System.Drawing.Size(133, 27)
        Me.txtROOM_NO.TabIndex = 10
        '
        'txtBUKKEN_NO
        '
        Me.txtBUKKEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBUKKEN_NO.Location = New System.Drawing.Point(130, 263)
        Me.txtBUKKEN_NO.MaxLength = 9
        Me.txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        Me.txtBUKKEN_NO.Size = New System.Drawing.Size(100, 27)
        Me.txtBUKKEN_NO.TabIndex = 8
        Me.txtBUKKEN_NO.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtKEIYAKU_ID
        '
        Me.txtKEIYAKU_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKEIYAKU_ID.Location = New System.Drawing.Point(130, 230)
        Me.txtKEIYAKU_ID.MaxLength = 9
        Me.txtKEIYAKU_ID.Name = "txtKEIYAKU_ID"
        Me.txtKEIYAKU_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtKEIYAKU_ID.TabIndex = 6
        Me.txtKEIYAKU_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtBIKO
        '
        Me.txtBIKO.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBIKO.Location = New System.Drawing.Point(130, 197)
        Me.txtBIKO.MaxLength = 100
        Me.txtBIKO.Name = "txtBIKO"
        Me.txtBIKO.Size = New System.Drawing.Size(383, 27)
        Me.txtBIKO.TabIndex = 5
        '
        'txtTANTO_ID
        '
        Me.txtTANTO_ID.Location = New System.Drawing.Point(130, 164)
        Me.txtTANTO_ID.MaxLength = 20
        Me.txtTANTO_ID.Name = "txtTANTO_ID"
        Me.txtTANTO_ID.Size = New System.Drawing.Size(166, 27)
        Me.txtTANTO_ID.TabIndex = 3
        '
        'cmbNYUKIN_KBN
        '
        Me.cmbNYUKIN_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbNYUKIN_KBN.FormattingEnabled = True
        Me.cmbNYUKIN_KBN.Location = New System.Drawing.Point(130, 130)
        Me.cmbNYUKIN_KBN.Name = "cmbNYUKIN_KBN"
        Me.cmbNYUKIN_KBN.Size = New System.Drawing.Size(133, 28)
        Me.cmbNYUKIN_KBN.TabIndex = 2
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(25, 329)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(71, 27)
        Me.Label9.TabIndex = 13
        Me.Label9.Text = "契約者"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(25, 296)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(71, 27)
        Me.Label8.TabIndex = 10
        Me.Label8.Text = "部屋"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(25, 263)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(71, 27)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "物件"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(25, 230)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(71, 27)
        Me.Label6.TabIndex = 6
        Me.Label6.Text = "契約ID"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(25, 197)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(71, 27)
        Me.Label5.TabIndex = 5
        Me.Label5.Text = "備考"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 164)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(71, 27)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "担当者"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 131)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(71, 28)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "入金区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 97)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(71, 27)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "預り金額"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDEPOSIT_GAKU
        '
        Me.txtDEPOSIT_GAKU.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDEPOSIT_GAKU.Location = New System.Drawing.Point(130, 97)
        Me.txtDEPOSIT_GAKU.MaxLength = 9
        Me.txtDEPOSIT_GAKU.Name = "txtDEPOSIT_GAKU"
        Me.txtDEPOSIT_GAKU.Size = New System.Drawing.Size(100, 27)
        Me.txtDEPOSIT_GAKU.TabIndex = 1
        Me.txtDEPOSIT_GAKU.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 64)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(71, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "預り日"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnKeiyaku
        '
        Me.btnKeiyaku.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKeiyaku.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKeiyaku.Location = New System.Drawing.Point(236, 230)
        Me.btnKeiyaku.Name = "btnKeiyaku"
        Me.btnKeiyaku.Size = New System.Drawing.Size(27, 27)
        Me.btnKeiyaku.TabIndex = 7
        Me.btnKeiyaku.Text = "🔍"
        Me.btnKeiyaku.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKeiyaku.UseVisualStyleBackColor = True
        '
        'btnBukken
        '
        Me.btnBukken.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnBukken.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnBukken.Location = New System.Drawing.Point(236, 263)
        Me.btnBukken.Name = "btnBukken"
        Me.btnBukken.Size = New System.Drawing.Size(27, 27)
        Me.btnBukken.TabIndex = 9
        Me.btnBukken.Text = "🔍"
        Me.btnBukken.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnBukken.UseVisualStyleBackColor = True
        '
        'btnKys
        '
        Me.btnKys.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnKys.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnKys.Location = New System.Drawing.Point(236, 329)
        Me.btnKys.Name = "btnKys"
        Me.btnKys.Size = New System.Drawing.Size(27, 27)
        Me.btnKys.TabIndex = 14
        Me.btnKys.Text = "🔍"
        Me.btnKys.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnKys.UseVisualStyleBackColor = True
        '
        'lblBUKKEN_MEI
        '
        Me.lblBUKKEN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_MEI.Location = New System.Drawing.Point(269, 263)
        Me.lblBUKKEN_MEI.Name = "lblBUKKEN_MEI"
        Me.lblBUKKEN_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblBUKKEN_MEI.Size = New System.Drawing.Size(244, 27)
        Me.lblBUKKEN_MEI.TabIndex = 9
        Me.lblBUKKEN_MEI.Text = "物件名"
        Me.lblBUKKEN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKYS_MEI
        '
        Me.lblKYS_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKYS_MEI.Location = New System.Drawing.Point(269, 329)
        Me.lblKYS_MEI.Name = "lblKYS_MEI"
        Me.lblKYS_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblKYS_MEI.Size = New System.Drawing.Size(244, 27)
        Me.lblKYS_MEI.TabIndex = 14
        Me.lblKYS_MEI.Text = "契約者名"
        Me.lblKYS_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lstROOM_NO
        '
        Me.lstROOM_NO.FormattingEnabled = True
        Me.lstROOM_NO.ItemHeight = 30
        Me.lstROOM_NO.Location = New System.Drawing.Point(269, 296)
        Me.lstROOM_NO.Name = "lstROOM_NO"
        Me.lstROOM_NO.Size = New System.Drawing.Size(151, 4)
        Me.lstROOM_NO.TabIndex = 12
        Me.lstROOM_NO.Visible = False
        '
        'btnLst
        '
        Me.btnLst.Location = New System.Drawing.Point(269, 296)
        Me.btnLst.Name = "btnLst"
        Me.btnLst.Size = New System.Drawing.Size(27, 27)
        Me.btnLst.TabIndex = 11
        Me.btnLst.Text = "▲"
        Me.btnLst.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnLst.UseVisualStyleBackColor = True
        '
        'txtDEPOSIT_DATE
        '
        Me.txtDEPOSIT_DATE.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.txtDEPOSIT_DATE.Location = New System.Drawing.Point(130, 64)
        Me.txtDEPOSIT_DATE.Name = "txtDEPOSIT_DATE"
        Me.txtDEPOSIT_DATE.Size = New System.Drawing.Size(133, 27)
        Me.txtDEPOSIT_DATE.TabIndex = 0
        Me.txtDEPOSIT_DATE.Value = Nothing
        '
        'lblTANTO_MEI
        '
        Me.lblTANTO_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTANTO_MEI.Location = New System.Drawing.Point(335, 163)
        Me.lblTANTO_MEI.Name = "lblTANTO_MEI"
        Me.lblTANTO_MEI.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTANTO_MEI.Size = New System.Drawing.Size(178, 27)
        Me.lblTANTO_MEI.TabIndex = 4
        Me.lblTANTO_MEI.Text = "担当者名"
        Me.lblTANTO_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblBUKKEN_ID
        '
        Me.lblBUKKEN_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBUKKEN_ID.Location = New System.Drawing.Point(442, 230)
        Me.lblBUKKEN_ID.Name = "lblBUKKEN_ID"
        Me.lblBUKKEN_ID.Size = New System.Drawing.Size(71, 27)
        Me.lblBUKKEN_ID.TabIndex = 209
        Me.lblBUKKEN_ID.Text = "物件ID"
        Me.lblBUKKEN_ID.Visible = False
        '
        'lblROOM_ID
        '
        Me.lblROOM_ID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblROOM_ID.Location = New System.Drawing.Point(442, 296)
        Me.lblROOM_ID.Name = "lblROOM_ID"
        Me.lblROOM_ID.Size = New System.Drawing.Size(71, 27)
        Me.lblROOM_ID.TabIndex = 11
        Me.lblROOM_ID.Text = "部屋ID"
        Me.lblROOM_ID.Visible = False
        '
        'lblKY_SEQ
        '
        Me.lblKY_SEQ.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKY_SEQ.Location = New System.Drawing.Point(269, 230)
        Me.lblKY_SEQ.Name = "lblKY_SEQ"
        Me.lblKY_SEQ.Size = New System.Drawing.Size(71, 27)
        Me.lblKY_SEQ.TabIndex = 7
        Me.lblKY_SEQ.Text = "契約連番"
        Me.lblKY_SEQ.Visible = False
        '
        'txtNYUKIN_ID
        '
        Me.txtNYUKIN_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNYUKIN_ID.Location = New System.Drawing.Point(413, 64)
        Me.txtNYUKIN_ID.MaxLength = 9
        Me.txtNYUKIN_ID.Name = "txtNYUKIN_ID"
        Me.txtNYUKIN_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtNYUKIN_ID.TabIndex = 210
        Me.txtNYUKIN_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNYUKIN_ID.Visible = False
        '
        'frmKazyoEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(144.0!, 144.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(534, 432)
        Me.Controls.Add(Me.txtNYUKIN_ID)
        Me.Controls.Add(Me.lblKY_SEQ)
        Me.Controls.Add(Me.lblROOM_ID)
        Me.Controls.Add(Me.lblBUKKEN_ID)
        Me.Controls.Add(Me.lblTANTO_MEI)
        Me.Controls.Add(Me.txtDEPOSIT_DATE)
        Me.Controls.Add(Me.lstROOM_NO)
        Me.Controls.Add(Me.btnLst)
        Me.Controls.Add(Me.lblKYS_MEI)
        Me.Controls.Add(Me.lblBUKKEN_MEI)
        Me.Controls.Add(Me.btnKys)
        Me.Controls.Add(Me.btnBukken)
        Me.Controls.Add(Me.btnKeiyaku)
        Me.Controls.Add(Me.btnTanto)
        Me.Controls.Add(Me.txtKYS_ID)
        Me.Controls.Add(Me.txtROOM_NO)
        Me.Controls.Add(Me.txtBUKKEN_NO)
        Me.Controls.Add(Me.txtKEIYAKU_ID)
        Me.Controls.Add(Me.txtBIKO)
        Me.Controls.Add(Me.txtTANTO_ID)
        Me.Controls.Add(Me.cmbNYUKIN_KBN)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtDEPOSIT_GAKU)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKazyoEnt"
        Me.Text = "過剰金登録"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnTanto As Button
    Friend WithEvents txtKYS_ID As TextBox
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents txtKEIYAKU_ID As TextBox
    Friend WithEvents txtBIKO As TextBox
    Friend WithEvents txtTANTO_ID As TextBox
    Friend WithEvents cmbNYUKIN_KBN As ComboBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtDEPOSIT_GAKU As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents btnKeiyaku As Button
    Friend WithEvents btnBukken As Button
    Friend WithEvents btnKys As Button
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents lblKYS_MEI As Label
    Friend WithEvents lstROOM_NO As ListBox
    Friend WithEvents btnLst As Button
    Friend WithEvents txtDEPOSIT_DATE As NullableDateTimePicker2
    Friend WithEvents lblTANTO_MEI As Label
    Friend WithEvents lblBUKKEN_ID As Label
    Friend WithEvents lblROOM_ID As Label
    Friend WithEvents lblKY_SEQ As Label
    Friend WithEvents txtNYUKIN_ID As TextBox
End Class
