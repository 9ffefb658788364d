<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmYanushiFurikomi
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblSEQ_NO = New System.Windows.Forms.Label()
        Me.lblOWNER_KOUZA = New System.Windows.Forms.Label()
        Me.pnlKOBETSU = New System.Windows.Forms.Panel()
        Me.cmbTESURYO_PAY_KBN = New System.Windows.Forms.ComboBox()
        Me.grpCALC_KBN = New System.Windows.Forms.GroupBox()
        Me.optKOTEI = New System.Windows.Forms.RadioButton()
        Me.optJIDO = New System.Windows.Forms.RadioButton()
        Me.Label66 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.cmbKOUZA_SEQ_NO = New System.Windows.Forms.ComboBox()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.pnlCALC = New System.Windows.Forms.Panel()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.lblTOTAL_ABOVE = New System.Windows.Forms.Label()
        Me.lblTOTAL_UNDER = New System.Windows.Forms.Label()
        Me.txtFEE_ABOVE = New System.Windows.Forms.TextBox()
        Me.txtFEE_UNDER = New System.Windows.Forms.TextBox()
        Me.cmbTAX_RATE = New System.Windows.Forms.ComboBox()
        Me.txtSTANDARD_VALUE = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label72 = New System.Windows.Forms.Label()
        Me.cmbTAX_KBN = New System.Windows.Forms.ComboBox()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label70 = New System.Windows.Forms.Label()
        Me.lblKOTEI_ABOVE = New System.Windows.Forms.Label()
        Me.lblKOTEI_UNDER = New System.Windows.Forms.Label()
        Me.Label67 = New System.Windows.Forms.Label()
        Me.grpUSE_TYPE = New System.Windows.Forms.GroupBox()
        Me.optKYOTSU = New System.Windows.Forms.RadioButton()
        Me.optKOBETSU = New System.Windows.Forms.RadioButton()
        Me.Label55 = New System.Windows.Forms.Label()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.pnlKOBETSU.SuspendLayout()
        Me.grpCALC_KBN.SuspendLayout()
        Me.pnlCALC.SuspendLayout()
        Me.grpUSE_TYPE.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(87, 27)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "家主口座番号"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSEQ_NO
        '
        Me.lblSEQ_NO.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSEQ_NO.Location = New System.Drawing.Point(150, 22)
        Me.lblSEQ_NO.Name = "lblSEQ_NO"
        Me.lblSEQ_NO.Size = New System.Drawing.Size(90, 27)
        Me.lblSEQ_NO.TabIndex = 1
        Me.lblSEQ_NO.Text = "家主口座番号"
        Me.lblSEQ_NO.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblOWNER_KOUZA
        '
        Me.lblOWNER_KOUZA.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblOWNER_KOUZA.Location = New System.Drawing.Point(246, 22)
        Me.lblOWNER_KOUZA.Name = "lblOWNER_KOUZA"
        Me.lblOWNER_KOUZA.Padding = New System.Windows.Forms.Padding(1)
        Me.lblOWNER_KOUZA.Size = New System.Drawing.Size(300, 27)
        Me.lblOWNER_KOUZA.TabIndex = 2
        Me.lblOWNER_KOUZA.Text = "家主口座名"
        Me.lblOWNER_KOUZA.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlKOBETSU
        '
        Me.pnlKOBETSU.Controls.Add(Me.cmbTESURYO_PAY_KBN)
        Me.pnlKOBETSU.Controls.Add(Me.grpCALC_KBN)
        Me.pnlKOBETSU.Controls.Add(Me.Label66)
        Me.pnlKOBETSU.Controls.Add(Me.Label64)
        Me.pnlKOBETSU.Controls.Add(Me.cmbKOUZA_SEQ_NO)
        Me.pnlKOBETSU.Controls.Add(Me.Label63)
        Me.pnlKOBETSU.Controls.Add(Me.pnlCALC)
        Me.pnlKOBETSU.Location = New System.Drawing.Point(12, 126)
        Me.pnlKOBETSU.Name = "pnlKOBETSU"
        Me.pnlKOBETSU.Size = New System.Drawing.Size(644, 286)
        Me.pnlKOBETSU.TabIndex = 1
        Me.pnlKOBETSU.TabStop = True
        '
        'cmbTESURYO_PAY_KBN
        '
        Me.cmbTESURYO_PAY_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTESURYO_PAY_KBN.FormattingEnabled = True
        Me.cmbTESURYO_PAY_KBN.Location = New System.Drawing.Point(138, 39)
        Me.cmbTESURYO_PAY_KBN.Name = "cmbTESURYO_PAY_KBN"
        Me.cmbTESURYO_PAY_KBN.Size = New System.Drawing.Size(150, 28)
        Me.cmbTESURYO_PAY_KBN.TabIndex = 1
        '
        'grpCALC_KBN
        '
        Me.grpCALC_KBN.Controls.Add(Me.optKOTEI)
        Me.grpCALC_KBN.Controls.Add(Me.optJIDO)
        Me.grpCALC_KBN.Location = New System.Drawing.Point(138, 64)
        Me.grpCALC_KBN.Name = "grpCALC_KBN"
        Me.grpCALC_KBN.Size = New System.Drawing.Size(376, 75)
        Me.grpCALC_KBN.TabIndex = 2
        Me.grpCALC_KBN.TabStop = False
        '
        'optKOTEI
        '
        Me.optKOTEI.AutoSize = True
        Me.optKOTEI.Checked = True
        Me.optKOTEI.Location = New System.Drawing.Point(6, 45)
        Me.optKOTEI.Name = "optKOTEI"
        Me.optKOTEI.Size = New System.Drawing.Size(53, 24)
        Me.optKOTEI.TabIndex = 1
        Me.optKOTEI.TabStop = True
        Me.optKOTEI.Text = "固定"
        Me.optKOTEI.UseVisualStyleBackColor = True
        '
        'optJIDO
        '
        Me.optJIDO.AutoSize = True
        Me.optJIDO.Location = New System.Drawing.Point(6, 15)
        Me.optJIDO.Name = "optJIDO"
        Me.optJIDO.Size = New System.Drawing.Size(299, 24)
        Me.optJIDO.TabIndex = 0
        Me.optJIDO.TabStop = True
        Me.optJIDO.Text = "自動(管理設定の送金管理詳細設定を使用する)"
        Me.optJIDO.UseVisualStyleBackColor = True
        '
        'Label66
        '
        Me.Label66.Location = New System.Drawing.Point(13, 73)
        Me.Label66.Name = "Label66"
        Me.Label66.Size = New System.Drawing.Size(61, 27)
        Me.Label66.TabIndex = 2
        Me.Label66.Text = "計算方法"
        Me.Label66.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label64
        '
        Me.Label64.Location = New System.Drawing.Point(13, 39)
        Me.Label64.Name = "Label64"
        Me.Label64.Size = New System.Drawing.Size(74, 27)
        Me.Label64.TabIndex = 1
        Me.Label64.Text = "手数料負担"
        Me.Label64.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKOUZA_SEQ_NO
        '
        Me.cmbKOUZA_SEQ_NO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKOUZA_SEQ_NO.FormattingEnabled = True
        Me.cmbKOUZA_SEQ_NO.Location = New System.Drawing.Point(138, 5)
        Me.cmbKOUZA_SEQ_NO.Name = "cmbKOUZA_SEQ_NO"
        Me.cmbKOUZA_SEQ_NO.Size = New System.Drawing.Size(396, 28)
        Me.cmbKOUZA_SEQ_NO.TabIndex = 0
        '
        'Label63
        '
        Me.Label63.Location = New System.Drawing.Point(13, 5)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(87, 27)
        Me.Label63.TabIndex = 0
        Me.Label63.Text = "登録銀行番号"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'pnlCALC
        '
        Me.pnlCALC.Controls.Add(Me.Label6)
        Me.pnlCALC.Controls.Add(Me.Label7)
        Me.pnlCALC.Controls.Add(Me.lblTOTAL_ABOVE)
        Me.pnlCALC.Controls.Add(Me.lblTOTAL_UNDER)
        Me.pnlCALC.Controls.Add(Me.txtFEE_ABOVE)
        Me.pnlCALC.Controls.Add(Me.txtFEE_UNDER)
        Me.pnlCALC.Controls.Add(Me.cmbTAX_RATE)
        Me.pnlCALC.Controls.Add(Me.txtSTANDARD_VALUE)
        Me.pnlCALC.Controls.Add(Me.Label11)
        Me.pnlCALC.Controls.Add(Me.Label73)
        Me.pnlCALC.Controls.Add(Me.Label72)
        Me.pnlCALC.Controls.Add(Me.cmbTAX_KBN)
        Me.pnlCALC.Controls.Add(Me.Label71)
        Me.pnlCALC.Controls.Add(Me.Label70)
        Me.pnlCALC.Controls.Add(Me.lblKOTEI_ABOVE)
        Me.pnlCALC.Controls.Add(Me.lblKOTEI_UNDER)
        Me.pnlCALC.Controls.Add(Me.Label67)
        Me.pnlCALC.Location = New System.Drawing.Point(138, 142)
        Me.pnlCALC.Name = "pnlCALC"
        Me.pnlCALC.Size = New System.Drawing.Size(495, 131)
        Me.pnlCALC.TabIndex = 3
        Me.pnlCALC.TabStop = True
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(422, 64)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 27)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "円 (税込)"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(422, 34)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(70, 27)
        Me.Label7.TabIndex = 15
        Me.Label7.Text = "円 (税込)"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTOTAL_ABOVE
        '
        Me.lblTOTAL_ABOVE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTOTAL_ABOVE.Location = New System.Drawing.Point(350, 64)
        Me.lblTOTAL_ABOVE.Name = "lblTOTAL_ABOVE"
        Me.lblTOTAL_ABOVE.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTOTAL_ABOVE.Size = New System.Drawing.Size(70, 27)
        Me.lblTOTAL_ABOVE.TabIndex = 14
        Me.lblTOTAL_ABOVE.Text = "税込 以上"
        Me.lblTOTAL_ABOVE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblTOTAL_UNDER
        '
        Me.lblTOTAL_UNDER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTOTAL_UNDER.Location = New System.Drawing.Point(350, 34)
        Me.lblTOTAL_UNDER.Name = "lblTOTAL_UNDER"
        Me.lblTOTAL_UNDER.Padding = New System.Windows.Forms.Padding(1)
        Me.lblTOTAL_UNDER.Size = New System.Drawing.Size(70, 27)
        Me.lblTOTAL_UNDER.TabIndex = 13
        Me.lblTOTAL_UNDER.Text = "税込 未満"
        Me.lblTOTAL_UNDER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFEE_ABOVE
        '
        Me.txtFEE_ABOVE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFEE_ABOVE.Location = New System.Drawing.Point(240, 64)
        Me.txtFEE_ABOVE.MaxLength = 9
        Me.txtFEE_ABOVE.Name = "txtFEE_ABOVE"
        Me.txtFEE_ABOVE.Size = New System.Drawing.Size(70, 27)
        Me.txtFEE_ABOVE.TabIndex = 2
        Me.txtFEE_ABOVE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtFEE_UNDER
        '
        Me.txtFEE_UNDER.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFEE_UNDER.Location = New System.Drawing.Point(240, 34)
        Me.txtFEE_UNDER.MaxLength = 9
        Me.txtFEE_UNDER.Name = "txtFEE_UNDER"
        Me.txtFEE_UNDER.Size = New System.Drawing.Size(70, 27)
        Me.txtFEE_UNDER.TabIndex = 1
        Me.txtFEE_UNDER.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbTAX_RATE
        '
        Me.cmbTAX_RATE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_RATE.FormattingEnabled = True
        Me.cmbTAX_RATE.Location = New System.Drawing.Point(350, 96)
        Me.cmbTAX_RATE.Name = "cmbTAX_RATE"
        Me.cmbTAX_RATE.Size = New System.Drawing.Size(70, 28)
        Me.cmbTAX_RATE.TabIndex = 12
        '
        'txtSTANDARD_VALUE
        '
        Me.txtSTANDARD_VALUE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSTANDARD_VALUE.Location = New System.Drawing.Point(80, 4)
        Me.txtSTANDARD_VALUE.MaxLength = 9
        Me.txtSTANDARD_VALUE.Name = "txtSTANDARD_VALUE"
        Me.txtSTANDARD_VALUE.Size = New System.Drawing.Size(100, 27)
        Me.txtSTANDARD_VALUE.TabIndex = 0
        Me.txtSTANDARD_VALUE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(185, 96)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(48, 28)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "税区分"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label73
        '
        Me.Label73.Location = New System.Drawing.Point(315, 64)
        Me.Label73.Name = "Label73"
        Me.Label73.Size = New System.Drawing.Size(22, 27)
        Me.Label73.TabIndex = 2
        Me.Label73.Text = "円"
        Me.Label73.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label72
        '
        Me.Label72.Location = New System.Drawing.Point(315, 34)
        Me.Label72.Name = "Label72"
        Me.Label72.Size = New System.Drawing.Size(22, 27)
        Me.Label72.TabIndex = 1
        Me.Label72.Text = "円"
        Me.Label72.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbTAX_KBN
        '
        Me.cmbTAX_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTAX_KBN.FormattingEnabled = True
        Me.cmbTAX_KBN.Location = New System.Drawing.Point(240, 96)
        Me.cmbTAX_KBN.Name = "cmbTAX_KBN"
        Me.cmbTAX_KBN.Size = New System.Drawing.Size(100, 28)
        Me.cmbTAX_KBN.TabIndex = 10
        '
        'Label71
        '
        Me.Label71.Location = New System.Drawing.Point(185, 64)
        Me.Label71.Name = "Label71"
        Me.Label71.Size = New System.Drawing.Size(35, 27)
        Me.Label71.TabIndex = 5
        Me.Label71.Text = "以上"
        Me.Label71.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label70
        '
        Me.Label70.Location = New System.Drawing.Point(185, 34)
        Me.Label70.Name = "Label70"
        Me.Label70.Size = New System.Drawing.Size(35, 27)
        Me.Label70.TabIndex = 1
        Me.Label70.Text = "未満"
        Me.Label70.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKOTEI_ABOVE
        '
        Me.lblKOTEI_ABOVE.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKOTEI_ABOVE.Location = New System.Drawing.Point(80, 64)
        Me.lblKOTEI_ABOVE.Name = "lblKOTEI_ABOVE"
        Me.lblKOTEI_ABOVE.Size = New System.Drawing.Size(100, 27)
        Me.lblKOTEI_ABOVE.TabIndex = 3
        Me.lblKOTEI_ABOVE.Text = "固定額(以上)"
        Me.lblKOTEI_ABOVE.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblKOTEI_UNDER
        '
        Me.lblKOTEI_UNDER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKOTEI_UNDER.Location = New System.Drawing.Point(80, 34)
        Me.lblKOTEI_UNDER.Name = "lblKOTEI_UNDER"
        Me.lblKOTEI_UNDER.Size = New System.Drawing.Size(100, 27)
        Me.lblKOTEI_UNDER.TabIndex = 1
        Me.lblKOTEI_UNDER.Text = "固定額(未満)"
        Me.lblKOTEI_UNDER.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label67
        '
        Me.Label67.Location = New System.Drawing.Point(25, 4)
        Me.Label67.Name = "Label67"
        Me.Label67.Size = New System.Drawing.Size(48, 27)
        Me.Label67.TabIndex = 0
        Me.Label67.Text = "基準値"
        Me.Label67.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpUSE_TYPE
        '
        Me.grpUSE_TYPE.Controls.Add(Me.optKYOTSU)
        Me.grpUSE_TYPE.Controls.Add(Me.optKOBETSU)
        Me.grpUSE_TYPE.Location = New System.Drawing.Point(128, 46)
        Me.grpUSE_TYPE.Name = "grpUSE_TYPE"
        Me.grpUSE_TYPE.Size = New System.Drawing.Size(293, 75)
        Me.grpUSE_TYPE.TabIndex = 0
        Me.grpUSE_TYPE.TabStop = False
        '
        'optKYOTSU
        '
        Me.optKYOTSU.AutoSize = True
        Me.optKYOTSU.Location = New System.Drawing.Point(6, 15)
        Me.optKYOTSU.Name = "optKYOTSU"
        Me.optKYOTSU.Size = New System.Drawing.Size(261, 24)
        Me.optKYOTSU.TabIndex = 0
        Me.optKYOTSU.TabStop = True
        Me.optKYOTSU.Text = "管理設定の送金管理詳細設定を使用する"
        Me.optKYOTSU.UseVisualStyleBackColor = True
        '
        'optKOBETSU
        '
        Me.optKOBETSU.AutoSize = True
        Me.optKOBETSU.Checked = True
        Me.optKOBETSU.Location = New System.Drawing.Point(6, 45)
        Me.optKOBETSU.Name = "optKOBETSU"
        Me.optKOBETSU.Size = New System.Drawing.Size(157, 24)
        Me.optKOBETSU.TabIndex = 1
        Me.optKOBETSU.TabStop = True
        Me.optKOBETSU.Text = "個別の設定を使用する"
        Me.optKOBETSU.UseVisualStyleBackColor = True
        '
        'Label55
        '
        Me.Label55.Location = New System.Drawing.Point(25, 61)
        Me.Label55.Name = "Label55"
        Me.Label55.Size = New System.Drawing.Size(61, 27)
        Me.Label55.TabIndex = 0
        Me.Label55.Text = "使用区分"
        Me.Label55.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(424, 419)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 2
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
        Me.btnEnd.Location = New System.Drawing.Point(545, 419)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 3
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right, System.Windows.Forms.AnchorStyles)
        Me.Panel1.Location = New System.Drawing.Point(12, 418)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(644, 40)
        Me.Panel1.TabIndex = 4
        '
        'frmYanushiFurikomi
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(674, 465)
        Me.Controls.Add(Me.lblOWNER_KOUZA)
        Me.Controls.Add(Me.lblSEQ_NO)
        Me.Controls.Add(Me.grpUSE_TYPE)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.pnlKOBETSU)
        Me.Controls.Add(Me.Label55)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Panel1)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Name = "frmYanushiFurikomi"
        Me.Text = "家主振込情報"
        Me.pnlKOBETSU.ResumeLayout(False)
        Me.grpCALC_KBN.ResumeLayout(False)
        Me.grpCALC_KBN.PerformLayout()
        Me.pnlCALC.ResumeLayout(False)
        Me.pnlCALC.PerformLayout()
        Me.grpUSE_TYPE.ResumeLayout(False)
        Me.grpUSE_TYPE.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents pnlKOBETSU As Panel
    Friend WithEvents pnlCALC As Panel
    Friend WithEvents Label73 As Label
    Friend WithEvents Label72 As Label
    Friend WithEvents Label71 As Label
    Friend WithEvents Label70 As Label
    Friend WithEvents lblKOTEI_ABOVE As Label
    Friend WithEvents lblKOTEI_UNDER As Label
    Friend WithEvents Label67 As Label
    Friend WithEvents grpCALC_KBN As GroupBox
    Friend WithEvents optKOTEI As RadioButton
    Friend WithEvents optJIDO As RadioButton
    Friend WithEvents Label66 As Label
    Friend WithEvents cmbTESURYO_PAY_KBN As ComboBox
    Friend WithEvents Label64 As Label
    Friend WithEvents cmbKOUZA_SEQ_NO As ComboBox
    Friend WithEvents Label63 As Label
    Friend WithEvents grpUSE_TYPE As GroupBox
    Friend WithEvents optKOBETSU As RadioButton
    Friend WithEvents Label55 As Label
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents optKYOTSU As RadioButton
    Friend WithEvents lblSEQ_NO As Label
    Friend WithEvents lblOWNER_KOUZA As Label
    Friend WithEvents txtSTANDARD_VALUE As TextBox
    Friend WithEvents txtFEE_UNDER As TextBox
    Friend WithEvents txtFEE_ABOVE As TextBox
    Friend WithEvents cmbTAX_RATE As ComboBox
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbTAX_KBN As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents lblTOTAL_ABOVE As Label
    Friend WithEvents lblTOTAL_UNDER As Label
    Friend WithEvents Panel1 As Panel
End Class
