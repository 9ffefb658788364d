<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPassword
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
        Label1 = New Label()
        Label2 = New Label()
        Label3 = New Label()
        txtPASSWD = New TextBox()
        txtNewPASSWD = New TextBox()
        txtNewPASSWD2 = New TextBox()
        btnExc = New Button()
        btnEnd = New Button()
        SuspendLayout()
        ' 
        ' Label1
        ' 
        Label1.Location = New Point(25, 64)
        Label1.Name = "Label1"
        Label1.Size = New Size(87, 27)
        Label1.TabIndex = 0
        Label1.Text = "現パスワード"
        Label1.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label2
        ' 
        Label2.Location = New Point(25, 110)
        Label2.Name = "Label2"
        Label2.Size = New Size(87, 27)
        Label2.TabIndex = 1
        Label2.Text = "新パスワード"
        Label2.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' Label3
        ' 
        Label3.Location = New Point(25, 156)
        Label3.Name = "Label3"
        Label3.Size = New Size(125, 27)
        Label3.TabIndex = 2
        Label3.Text = "新パスワード(確認)"
        Label3.TextAlign = ContentAlignment.MiddleLeft
        ' 
        ' txtPASSWD
        ' 
        txtPASSWD.Location = New Point(233, 64)
        txtPASSWD.MaxLength = 20
        txtPASSWD.Name = "txtPASSWD"
        txtPASSWD.PasswordChar = "*"c
        txtPASSWD.Size = New Size(150, 27)
        txtPASSWD.TabIndex = 0
        ' 
        ' txtNewPASSWD
        ' 
        txtNewPASSWD.Location = New Point(233, 110)
        txtNewPASSWD.MaxLength = 20
        txtNewPASSWD.Name = "txtNewPASSWD"
        txtNewPASSWD.PasswordChar = "*"c
        txtNewPASSWD.Size = New Size(150, 27)
        txtNewPASSWD.TabIndex = 1
        ' 
        ' txtNewPASSWD2
        ' 
        txtNewPASSWD2.Location = New Point(233, 156)
        txtNewPASSWD2.MaxLength = 20
        txtNewPASSWD2.Name = "txtNewPASSWD2"
        txtNewPASSWD2.PasswordChar = "*"c
        txtNewPASSWD2.Size = New Size(150, 27)
        txtNewPASSWD2.TabIndex = 2
        ' 
        ' btnExc
        ' 
        btnExc.BackColor = Color.Crimson
        btnExc.BackgroundImageLayout = ImageLayout.Center
        btnExc.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnExc.ForeColor = SystemColors.ButtonHighlight
        btnExc.Location = New Point(233, 12)
        btnExc.Name = "btnExc"
        btnExc.Size = New Size(105, 35)
        btnExc.TabIndex = 3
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
        btnEnd.Location = New Point(357, 12)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 4
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' frmPassword
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(484, 211)
        Controls.Add(btnExc)
        Controls.Add(btnEnd)
        Controls.Add(txtNewPASSWD2)
        Controls.Add(txtNewPASSWD)
        Controls.Add(txtPASSWD)
        Controls.Add(Label3)
        Controls.Add(Label2)
        Controls.Add(Label1)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(5, 4, 5, 4)
        Name = "frmPassword"
        Text = "パスワード変更"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtPASSWD As TextBox
    Friend WithEvents txtNewPASSWD As TextBox
    Friend WithEvents txtNewPASSWD2 As TextBox
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
End Class
