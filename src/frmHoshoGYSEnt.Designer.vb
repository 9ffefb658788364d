<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmHoshoGYSEnt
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
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtMOBILE2 = New System.Windows.Forms.TextBox()
        Me.txtTEL2 = New System.Windows.Forms.TextBox()
        Me.txtMOBILE1 = New System.Windows.Forms.TextBox()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.txtTEL1 = New System.Windows.Forms.TextBox()
        Me.Label11 = New System.Windows.Forms.Label()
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
        Me.txtHOSHO_GYS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_MEI = New System.Windows.Forms.TextBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtHOSHO_GYS_ID = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(602, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 26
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
        Me.btnEnd.Location = New System.Drawing.Point(723, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 27
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(31, 414)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(43, 27)
        Me.Label14.TabIndex = 50
        Me.Label14.Text = "携帯2"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(31, 348)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(40, 27)
        Me.Label13.TabIndex = 48
        Me.Label13.Tag = ""
        Me.Label13.Text = "TEL2"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMOBILE2
        '
        Me.txtMOBILE2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE2.Location = New System.Drawing.Point(168, 414)
        Me.txtMOBILE2.MaxLength = 20
        Me.txtMOBILE2.Name = "txtMOBILE2"
        Me.txtMOBILE2.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE2.TabIndex = 11
        '
        'txtTEL2
        '
        Me.txtTEL2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL2.Location = New System.Drawing.Point(168, 348)
        Me.txtTEL2.MaxLength = 20
        Me.txtTEL2.Name = "txtTEL2"
        Me.txtTEL2.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL2.TabIndex = 9
        '
        'txtMOBILE1
        '
        Me.txtMOBILE1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMOBILE1.Location = New System.Drawing.Point(168, 381)
        Me.txtMOBILE1.MaxLength = 20
        Me.txtMOBILE1.Name = "txtMOBILE1"
        Me.txtMOBILE1.Size = New System.Drawing.Size(133, 27)
        Me.txtMOBILE1.TabIndex = 10
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(31, 381)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(43, 27)
        Me.Label12.TabIndex = 45
        Me.Label12.Text = "携帯1"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTEL1
        '
        Me.txtTEL1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTEL1.Location = New System.Drawing.Point(168, 315)
        Me.txtTEL1.MaxLength = 20
        Me.txtTEL1.Name = "txtTEL1"
        Me.txtTEL1.Size = New System.Drawing.Size(133, 27)
        Me.txtTEL1.TabIndex = 8
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(31, 315)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(40, 27)
        Me.Label11.TabIndex = 43
        Me.Label11.Text = "TEL1"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtADDR3
        '
        Me.txtADDR3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR3.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR3.Location = New System.Drawing.Point(168, 282)
        Me.txtADDR3.MaxLength = 100
        Me.txtADDR3.Name = "txtADDR3"
        Me.txtADDR3.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR3.TabIndex = 7
        '
        'txtADDR2
        '
        Me.txtADDR2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR2.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR2.Location = New System.Drawing.Point(168, 249)
        Me.txtADDR2.MaxLength = 100
        Me.txtADDR2.Name = "txtADDR2"
        Me.txtADDR2.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR2.TabIndex = 6
        '
        'txtADDR1
        '
        Me.txtADDR1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtADDR1.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtADDR1.Location = New System.Drawing.Point(168, 216)
        Me.txtADDR1.MaxLength = 100
        Me.txtADDR1.Name = "txtADDR1"
        Me.txtADDR1.Size = New System.Drawing.Size(400, 27)
        Me.txtADDR1.TabIndex = 5
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label10.Location = New System.Drawing.Point(31, 282)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(120, 27)
        Me.Label10.TabIndex = 41
        Me.Label10.Text = "住所3(マンション)"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(31, 249)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(81, 27)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "住所2(番地)"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label8.Location = New System.Drawing.Point(31, 216)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(43, 27)
        Me.Label8.TabIndex = 37
        Me.Label8.Text = "住所1"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPOST_CD
        '
        Me.txtPOST_CD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtPOST_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtPOST_CD.Location = New System.Drawing.Point(168, 183)
        Me.txtPOST_CD.Mask = "000-0000"
        Me.txtPOST_CD.Name = "txtPOST_CD"
        Me.txtPOST_CD.Size = New System.Drawing.Size(100, 27)
        Me.txtPOST_CD.TabIndex = 3
        '
        'btnPostal
        '
        Me.btnPostal.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnPostal.Location = New System.Drawing.Point(274, 183)
        Me.btnPostal.Name = "btnPostal"
        Me.btnPostal.Size = New System.Drawing.Size(27, 27)
        Me.btnPostal.TabIndex = 4
        Me.btnPostal.Text = "〒"
        Me.btnPostal.TextAlign = System.Drawing.ContentAlignment.TopCenter
        Me.btnPostal.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label7.Location = New System.Drawing.Point(31, 183)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(61, 27)
        Me.Label7.TabIndex = 34
        Me.Label7.Text = "郵便番号"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(31, 148)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(74, 27)
        Me.Label3.TabIndex = 33
        Me.Label3.Text = "業者名カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_MEI_KANA
        '
        Me.txtHOSHO_GYS_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtHOSHO_GYS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtHOSHO_GYS_MEI_KANA.Location = New System.Drawing.Point(168, 148)
        Me.txtHOSHO_GYS_MEI_KANA.MaxLength = 100
        Me.txtHOSHO_GYS_MEI_KANA.Name = "txtHOSHO_GYS_MEI_KANA"
        Me.txtHOSHO_GYS_MEI_KANA.Size = New System.Drawing.Size(660, 27)
        Me.txtHOSHO_GYS_MEI_KANA.TabIndex = 2
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label2.Location = New System.Drawing.Point(31, 115)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(48, 27)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "業者名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_MEI
        '
        Me.txtHOSHO_GYS_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtHOSHO_GYS_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtHOSHO_GYS_MEI.Location = New System.Drawing.Point(168, 115)
        Me.txtHOSHO_GYS_MEI.MaxLength = 100
        Me.txtHOSHO_GYS_MEI.Name = "txtHOSHO_GYS_MEI"
        Me.txtHOSHO_GYS_MEI.Size = New System.Drawing.Size(660, 27)
        Me.txtHOSHO_GYS_MEI.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label1.Location = New System.Drawing.Point(31, 82)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(96, 27)
        Me.Label1.TabIndex = 29
        Me.Label1.Text = "保証会社ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtHOSHO_GYS_ID
        '
        Me.txtHOSHO_GYS_ID.Enabled = False
        Me.txtHOSHO_GYS_ID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtHOSHO_GYS_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHOSHO_GYS_ID.Location = New System.Drawing.Point(168, 82)
        Me.txtHOSHO_GYS_ID.MaxLength = 9
        Me.txtHOSHO_GYS_ID.Name = "txtHOSHO_GYS_ID"
        Me.txtHOSHO_GYS_ID.Size = New System.Drawing.Size(133, 27)
        Me.txtHOSHO_GYS_ID.TabIndex = 0
        Me.txtHOSHO_GYS_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmHoshoGYSEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(864, 521)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtMOBILE2)
        Me.Controls.Add(Me.txtTEL2)
        Me.Controls.Add(Me.txtMOBILE1)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtTEL1)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtADDR3)
        Me.Controls.Add(Me.txtADDR2)
        Me.Controls.Add(Me.txtADDR1)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtPOST_CD)
        Me.Controls.Add(Me.btnPostal)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI_KANA)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtHOSHO_GYS_MEI)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtHOSHO_GYS_ID)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmHoshoGYSEnt"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "保証会社入力"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label14 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents txtMOBILE2 As TextBox
    Friend WithEvents txtTEL2 As TextBox
    Friend WithEvents txtMOBILE1 As TextBox
    Friend WithEvents Label12 As Label
    Friend WithEvents txtTEL1 As TextBox
    Friend WithEvents Label11 As Label
    Friend WithEvents txtADDR3 As TextBox
    Friend WithEvents txtADDR2 As TextBox
    Friend WithEvents txtADDR1 As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents txtPOST_CD As MaskedTextBox
    Friend WithEvents btnPostal As Button
    Friend WithEvents Label7 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHOSHO_GYS_MEI_KANA As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtHOSHO_GYS_MEI As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtHOSHO_GYS_ID As TextBox

End Class
