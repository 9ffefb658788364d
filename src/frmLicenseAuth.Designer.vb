<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseAuth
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
        Me.LabelLICENSE_KEY = New System.Windows.Forms.Label
        Me.txtLICENSE_KEY = New REMS.ucTextBox
        Me.btnAuth = New System.Windows.Forms.Button
        Me.btnTempAuth = New System.Windows.Forms.Button
        Me.LabelComment = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LabelLICENSE_KEY
        '
        Me.LabelLICENSE_KEY.AutoSize = True
        Me.LabelLICENSE_KEY.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelLICENSE_KEY.Location = New System.Drawing.Point(29, 70)
        Me.LabelLICENSE_KEY.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelLICENSE_KEY.Name = "LabelLICENSE_KEY"
        Me.LabelLICENSE_KEY.Size = New System.Drawing.Size(100, 20)
        Me.LabelLICENSE_KEY.TabIndex = 30
        Me.LabelLICENSE_KEY.Text = "ライセンスキー"
        '
        'txtLICENSE_KEY
        '
        Me.txtLICENSE_KEY.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtLICENSE_KEY.Location = New System.Drawing.Point(146, 67)
        Me.txtLICENSE_KEY.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.txtLICENSE_KEY.MaxLength = 20
        Me.txtLICENSE_KEY.Name = "txtLICENSE_KEY"
        Me.txtLICENSE_KEY.ShortcutsEnabled = False
        Me.txtLICENSE_KEY.Size = New System.Drawing.Size(250, 27)
        Me.txtLICENSE_KEY.TabIndex = 0
        Me.txtLICENSE_KEY.Text = "XXXX-XXXX-XXXX-XXXX"
        Me.txtLICENSE_KEY.TextValue = Nothing
        Me.txtLICENSE_KEY.WordWrap = False
        '
        'btnAuth
        '
        Me.btnAuth.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnAuth.Location = New System.Drawing.Point(306, 139)
        Me.btnAuth.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnAuth.Name = "btnAuth"
        Me.btnAuth.Size = New System.Drawing.Size(90, 35)
        Me.btnAuth.TabIndex = 2
        Me.btnAuth.Text = "認証"
        Me.btnAuth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnAuth.UseVisualStyleBackColor = True
        '
        'btnTempAuth
        '
        Me.btnTempAuth.AutoSize = True
        Me.btnTempAuth.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnTempAuth.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnTempAuth.Location = New System.Drawing.Point(146, 139)
        Me.btnTempAuth.Margin = New System.Windows.Forms.Padding(2, 3, 2, 3)
        Me.btnTempAuth.Name = "btnTempAuth"
        Me.btnTempAuth.Size = New System.Drawing.Size(90, 35)
        Me.btnTempAuth.TabIndex = 1
        Me.btnTempAuth.Text = "仮認証"
        Me.btnTempAuth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnTempAuth.UseVisualStyleBackColor = True
        '
        'LabelComment
        '
        Me.LabelComment.AutoSize = True
        Me.LabelComment.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelComment.ForeColor = System.Drawing.Color.Red
        Me.LabelComment.Location = New System.Drawing.Point(29, 5)
        Me.LabelComment.Margin = New System.Windows.Forms.Padding(5, 0, 5, 0)
        Me.LabelComment.Name = "LabelComment"
        Me.LabelComment.Size = New System.Drawing.Size(287, 60)
        Me.LabelComment.TabIndex = 31
        Me.LabelComment.Text = "試用期限が終了いたしました。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "SMOOTHを継続してご利用いただくためには、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ライセンスのご購入が必要となります。"
        Me.LabelComment.Visible = False
        '
        'frmLicenseAuth
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(434, 221)
        Me.Controls.Add(Me.LabelComment)
        Me.Controls.Add(Me.LabelLICENSE_KEY)
        Me.Controls.Add(Me.txtLICENSE_KEY)
        Me.Controls.Add(Me.btnAuth)
        Me.Controls.Add(Me.btnTempAuth)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmLicenseAuth"
        Me.Text = "ライセンス認証"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents LabelLICENSE_KEY As System.Windows.Forms.Label
    Friend WithEvents txtLICENSE_KEY As REMS.ucTextBox
    Friend WithEvents btnAuth As System.Windows.Forms.Button
    Friend WithEvents btnTempAuth As System.Windows.Forms.Button
    Friend WithEvents LabelComment As System.Windows.Forms.Label
End Class
