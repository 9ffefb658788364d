<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmAuthInfo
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

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAuthInfo))
        Me.LabelLICENSE_KEY = New System.Windows.Forms.Label()
        Me.LabelEXP_DATE = New System.Windows.Forms.Label()
        Me.lblLICENSE_KEY = New System.Windows.Forms.Label()
        Me.lblEXP_DATE = New System.Windows.Forms.Label()
        Me.btnUpd = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lnkLicenseKaijo = New System.Windows.Forms.LinkLabel()
        Me.lblVer = New System.Windows.Forms.Label()
        Me.RoundLabel1 = New REMS.RoundLabel()
        Me.SuspendLayout()
        '
        'LabelLICENSE_KEY
        '
        Me.LabelLICENSE_KEY.AutoSize = True
        Me.LabelLICENSE_KEY.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelLICENSE_KEY.Location = New System.Drawing.Point(14, 85)
        Me.LabelLICENSE_KEY.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelLICENSE_KEY.Name = "LabelLICENSE_KEY"
        Me.LabelLICENSE_KEY.Size = New System.Drawing.Size(100, 20)
        Me.LabelLICENSE_KEY.TabIndex = 31
        Me.LabelLICENSE_KEY.Text = "ライセンスキー"
        '
        'LabelEXP_DATE
        '
        Me.LabelEXP_DATE.AutoSize = True
        Me.LabelEXP_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelEXP_DATE.Location = New System.Drawing.Point(14, 116)
        Me.LabelEXP_DATE.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelEXP_DATE.Name = "LabelEXP_DATE"
        Me.LabelEXP_DATE.Size = New System.Drawing.Size(61, 20)
        Me.LabelEXP_DATE.TabIndex = 32
        Me.LabelEXP_DATE.Text = "使用期限"
        '
        'lblLICENSE_KEY
        '
        Me.lblLICENSE_KEY.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblLICENSE_KEY.Location = New System.Drawing.Point(140, 85)
        Me.lblLICENSE_KEY.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblLICENSE_KEY.Name = "lblLICENSE_KEY"
        Me.lblLICENSE_KEY.Size = New System.Drawing.Size(200, 20)
        Me.lblLICENSE_KEY.TabIndex = 0
        Me.lblLICENSE_KEY.Text = "XXXX-XXXX-XXXX-XXXX"
        '
        'lblEXP_DATE
        '
        Me.lblEXP_DATE.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblEXP_DATE.Location = New System.Drawing.Point(140, 116)
        Me.lblEXP_DATE.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblEXP_DATE.Name = "lblEXP_DATE"
        Me.lblEXP_DATE.Size = New System.Drawing.Size(120, 20)
        Me.lblEXP_DATE.TabIndex = 33
        Me.lblEXP_DATE.Text = "1900/01/01"
        '
        'btnUpd
        '
        Me.btnUpd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnUpd.Location = New System.Drawing.Point(223, 174)
        Me.btnUpd.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnUpd.Name = "btnUpd"
        Me.btnUpd.Size = New System.Drawing.Size(90, 35)
        Me.btnUpd.TabIndex = 36
        Me.btnUpd.Text = "更新"
        Me.btnUpd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnUpd.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnOK.Location = New System.Drawing.Point(333, 174)
        Me.btnOK.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(90, 35)
        Me.btnOK.TabIndex = 37
        Me.btnOK.Text = "OK"
        Me.btnOK.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'lnkLicenseKaijo
        '
        Me.lnkLicenseKaijo.AutoSize = True
        Me.lnkLicenseKaijo.Location = New System.Drawing.Point(14, 174)
        Me.lnkLicenseKaijo.Name = "lnkLicenseKaijo"
        Me.lnkLicenseKaijo.Size = New System.Drawing.Size(139, 20)
        Me.lnkLicenseKaijo.TabIndex = 38
        Me.lnkLicenseKaijo.TabStop = True
        Me.lnkLicenseKaijo.Text = "ライセンスを解除する"
        '
        'lblVer
        '
        Me.lblVer.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.lblVer.Location = New System.Drawing.Point(51, 42)
        Me.lblVer.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.lblVer.Name = "lblVer"
        Me.lblVer.Size = New System.Drawing.Size(100, 20)
        Me.lblVer.TabIndex = 40
        Me.lblVer.Text = "Ver.1.6.0"
        '
        'RoundLabel1
        '
        Me.RoundLabel1.BackColor = System.Drawing.SystemColors.Control
        Me.RoundLabel1.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.RoundLabel1.ForeColor = System.Drawing.Color.White
        Me.RoundLabel1.Image = CType(resources.GetObject("RoundLabel1.Image"), System.Drawing.Image)
        Me.RoundLabel1.Location = New System.Drawing.Point(11, 17)
        Me.RoundLabel1.Margin = New System.Windows.Forms.Padding(2, 0, 2, 0)
        Me.RoundLabel1.Name = "RoundLabel1"
        Me.RoundLabel1.Round = 10!
        Me.RoundLabel1.Size = New System.Drawing.Size(135, 28)
        Me.RoundLabel1.TabIndex = 42
        Me.RoundLabel1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmAuthInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(434, 221)
        Me.Controls.Add(Me.RoundLabel1)
        Me.Controls.Add(Me.lblVer)
        Me.Controls.Add(Me.lnkLicenseKaijo)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnUpd)
        Me.Controls.Add(Me.lblEXP_DATE)
        Me.Controls.Add(Me.lblLICENSE_KEY)
        Me.Controls.Add(Me.LabelEXP_DATE)
        Me.Controls.Add(Me.LabelLICENSE_KEY)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmAuthInfo"
        Me.Text = "ライセンス情報"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelLICENSE_KEY As Label
    Friend WithEvents LabelEXP_DATE As Label
    Friend WithEvents lblLICENSE_KEY As Label
    Friend WithEvents lblEXP_DATE As Label
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnOK As Button
    Friend WithEvents lnkLicenseKaijo As LinkLabel
    Friend WithEvents lblVer As Label
    Friend WithEvents RoundLabel1 As RoundLabel
End Class
