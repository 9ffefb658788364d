<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmLogin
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
        btnLogin = New Button()
        btnEnd = New Button()
        Label5 = New Label()
        OpenFileDialog1 = New OpenFileDialog()
        txtPASSWD = New ucTextBox()
        txtUSER_ID = New ucTextBox()
        Label1 = New Label()
        BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        SuspendLayout()
        ' 
        ' btnLogin
        ' 
        btnLogin.AutoSize = True
        btnLogin.BackgroundImageLayout = ImageLayout.Center
        btnLogin.Font = New Font("メイリオ", 11.25F, FontStyle.Regular, GraphicsUnit.Point)
        btnLogin.Location = New Point(129, 150)
        btnLogin.Margin = New Padding(2, 3, 2, 3)
        btnLogin.Name = "btnLogin"
        btnLogin.Size = New Size(90, 35)
        btnLogin.TabIndex = 2
        btnLogin.Text = "ログイン"
        btnLogin.TextAlign = ContentAlignment.MiddleCenter
        btnLogin.UseVisualStyleBackColor = True
        ' 
        ' btnEnd
        ' 
        btnEnd.Font = New Font("メイリオ", 11.25F, FontStyle.Regular, GraphicsUnit.Point)
        btnEnd.Location = New Point(226, 150)
        btnEnd.Margin = New Padding(2, 3, 2, 3)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(90, 35)
        btnEnd.TabIndex = 3
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.MiddleCenter
        btnEnd.UseVisualStyleBackColor = True
        ' 
        ' Label5
        ' 
        Label5.AutoSize = True
        Label5.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label5.Location = New Point(28, 42)
        Label5.Margin = New Padding(5, 0, 5, 0)
        Label5.Name = "Label5"
        Label5.Size = New Size(68, 18)
        Label5.TabIndex = 23
        Label5.Text = "ユーザＩＤ"
        ' 
        ' OpenFileDialog1
        ' 
        OpenFileDialog1.FileName = "OpenFileDialog1"
        ' 
        ' txtPASSWD
        ' 
        txtPASSWD.ImeMode = ImeMode.Disable
        txtPASSWD.Location = New Point(129, 84)
        txtPASSWD.Margin = New Padding(2, 3, 2, 3)
        txtPASSWD.MaxLength = 20
        txtPASSWD.Name = "txtPASSWD"
        txtPASSWD.PasswordChar = "*"c
        txtPASSWD.ScrollBars = ScrollBars.Both
        txtPASSWD.Size = New Size(187, 27)
        txtPASSWD.TabIndex = 1
        txtPASSWD.TextValue = Nothing
        ' 
        ' txtUSER_ID
        ' 
        txtUSER_ID.ImeMode = ImeMode.Disable
        txtUSER_ID.Location = New Point(129, 34)
        txtUSER_ID.Margin = New Padding(2, 3, 2, 3)
        txtUSER_ID.MaxLength = 20
        txtUSER_ID.Name = "txtUSER_ID"
        txtUSER_ID.Size = New Size(187, 27)
        txtUSER_ID.TabIndex = 0
        txtUSER_ID.TextValue = Nothing
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Font = New Font("メイリオ", 9F, FontStyle.Regular, GraphicsUnit.Point)
        Label1.Location = New Point(28, 92)
        Label1.Margin = New Padding(5, 0, 5, 0)
        Label1.Name = "Label1"
        Label1.Size = New Size(68, 18)
        Label1.TabIndex = 26
        Label1.Text = "パスワード"
        ' 
        ' frmLogin
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(347, 223)
        Controls.Add(Label1)
        Controls.Add(Label5)
        Controls.Add(txtPASSWD)
        Controls.Add(txtUSER_ID)
        Controls.Add(btnEnd)
        Controls.Add(btnLogin)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(2, 3, 2, 3)
        Name = "frmLogin"
        Text = "ログイン"
        ResumeLayout(False)
        PerformLayout()
    End Sub

    Friend WithEvents btnLogin As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents txtUSER_ID As ucTextBox
    Friend WithEvents txtPASSWD As ucTextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents OpenFileDialog1 As OpenFileDialog
    Friend WithEvents Label1 As Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
