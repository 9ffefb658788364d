<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmUserDetail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(disposing As Boolean)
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
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.btnExc = New System.Windows.Forms.Button()
        Me.LabelTantoshaKana = New System.Windows.Forms.Label()
        Me.LabelTantoshaMei = New System.Windows.Forms.Label()
        Me.LabelTantoshaID = New System.Windows.Forms.Label()
        Me.LabelRole = New System.Windows.Forms.Label()
        Me.cmbRole = New System.Windows.Forms.ComboBox()
        Me.pnlInitPW = New System.Windows.Forms.Panel()
        Me.txtINIT_PASSWD = New System.Windows.Forms.TextBox()
        Me.btnRandom = New System.Windows.Forms.Button()
        Me.LabelINIT_PASSWD = New System.Windows.Forms.Label()
        Me.txtUSER_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.txtUSER_MEI = New System.Windows.Forms.TextBox()
        Me.txtUSER_ID = New System.Windows.Forms.TextBox()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.pnlInitPW.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnEnd
        '
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(417, 12)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 7
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(296, 12)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 6
        Me.btnExc.Text = "登録"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'LabelTantoshaKana
        '
        Me.LabelTantoshaKana.AutoSize = True
        Me.LabelTantoshaKana.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTantoshaKana.Location = New System.Drawing.Point(53, 173)
        Me.LabelTantoshaKana.Name = "LabelTantoshaKana"
        Me.LabelTantoshaKana.Size = New System.Drawing.Size(48, 20)
        Me.LabelTantoshaKana.TabIndex = 2
        Me.LabelTantoshaKana.Text = "カナ名"
        '
        'LabelTantoshaMei
        '
        Me.LabelTantoshaMei.AutoSize = True
        Me.LabelTantoshaMei.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTantoshaMei.Location = New System.Drawing.Point(53, 136)
        Me.LabelTantoshaMei.Name = "LabelTantoshaMei"
        Me.LabelTantoshaMei.Size = New System.Drawing.Size(61, 20)
        Me.LabelTantoshaMei.TabIndex = 1
        Me.LabelTantoshaMei.Text = "担当者名"
        '
        'LabelTantoshaID
        '
        Me.LabelTantoshaID.AutoSize = True
        Me.LabelTantoshaID.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelTantoshaID.Location = New System.Drawing.Point(53, 100)
        Me.LabelTantoshaID.Name = "LabelTantoshaID"
        Me.LabelTantoshaID.Size = New System.Drawing.Size(63, 20)
        Me.LabelTantoshaID.TabIndex = 0
        Me.LabelTantoshaID.Text = "担当者ID"
        '
        'LabelRole
        '
        Me.LabelRole.AutoSize = True
        Me.LabelRole.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelRole.Location = New System.Drawing.Point(53, 210)
        Me.LabelRole.Name = "LabelRole"
        Me.LabelRole.Size = New System.Drawing.Size(61, 20)
        Me.LabelRole.TabIndex = 3
        Me.LabelRole.Text = "操作権限"
        '
        'cmbRole
        '
        Me.cmbRole.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbRole.FormattingEnabled = True
        Me.cmbRole.ItemHeight = 20
        Me.cmbRole.Location = New System.Drawing.Point(186, 205)
        Me.cmbRole.Name = "cmbRole"
        Me.cmbRole.Size = New System.Drawing.Size(133, 28)
        Me.cmbRole.TabIndex = 3
        '
        'pnlInitPW
        '
        Me.pnlInitPW.Controls.Add(Me.txtINIT_PASSWD)
        Me.pnlInitPW.Controls.Add(Me.btnRandom)
        Me.pnlInitPW.Controls.Add(Me.LabelINIT_PASSWD)
        Me.pnlInitPW.Location = New System.Drawing.Point(12, 242)
        Me.pnlInitPW.Name = "pnlInitPW"
        Me.pnlInitPW.Size = New System.Drawing.Size(510, 50)
        Me.pnlInitPW.TabIndex = 4
        '
        'txtINIT_PASSWD
        '
        Me.txtINIT_PASSWD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtINIT_PASSWD.Location = New System.Drawing.Point(174, 12)
        Me.txtINIT_PASSWD.MaxLength = 32
        Me.txtINIT_PASSWD.Name = "txtINIT_PASSWD"
        Me.txtINIT_PASSWD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtINIT_PASSWD.Size = New System.Drawing.Size(200, 27)
        Me.txtINIT_PASSWD.TabIndex = 0
        '
        'btnRandom
        '
        Me.btnRandom.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.btnRandom.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnRandom.Location = New System.Drawing.Point(379, 12)
        Me.btnRandom.Name = "btnRandom"
        Me.btnRandom.Size = New System.Drawing.Size(84, 27)
        Me.btnRandom.TabIndex = 1
        Me.btnRandom.Text = "PW作成"
        Me.btnRandom.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnRandom.UseVisualStyleBackColor = True
        '
        'LabelINIT_PASSWD
        '
        Me.LabelINIT_PASSWD.AutoSize = True
        Me.LabelINIT_PASSWD.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.LabelINIT_PASSWD.Location = New System.Drawing.Point(41, 15)
        Me.LabelINIT_PASSWD.Name = "LabelINIT_PASSWD"
        Me.LabelINIT_PASSWD.Size = New System.Drawing.Size(100, 20)
        Me.LabelINIT_PASSWD.TabIndex = 0
        Me.LabelINIT_PASSWD.Text = "初期パスワード"
        '
        'txtUSER_MEI_KANA
        '
        Me.txtUSER_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.KatakanaHalf
        Me.txtUSER_MEI_KANA.Location = New System.Drawing.Point(186, 169)
        Me.txtUSER_MEI_KANA.MaxLength = 40
        Me.txtUSER_MEI_KANA.Name = "txtUSER_MEI_KANA"
        Me.txtUSER_MEI_KANA.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_MEI_KANA.Size = New System.Drawing.Size(200, 27)
        Me.txtUSER_MEI_KANA.TabIndex = 2
        '
        'txtUSER_MEI
        '
        Me.txtUSER_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtUSER_MEI.Location = New System.Drawing.Point(186, 133)
        Me.txtUSER_MEI.MaxLength = 40
        Me.txtUSER_MEI.Name = "txtUSER_MEI"
        Me.txtUSER_MEI.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_MEI.Size = New System.Drawing.Size(200, 27)
        Me.txtUSER_MEI.TabIndex = 1
        '
        'txtUSER_ID
        '
        Me.txtUSER_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUSER_ID.Location = New System.Drawing.Point(186, 97)
        Me.txtUSER_ID.MaxLength = 20
        Me.txtUSER_ID.Name = "txtUSER_ID"
        Me.txtUSER_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtUSER_ID.Size = New System.Drawing.Size(133, 27)
        Me.txtUSER_ID.TabIndex = 0
        '
        'btnClear
        '
        Me.btnClear.Font = New System.Drawing.Font("メイリオ", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.btnClear.Location = New System.Drawing.Point(53, 12)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(105, 35)
        Me.btnClear.TabIndex = 5
        Me.btnClear.Text = "パスワード初期化"
        Me.btnClear.UseVisualStyleBackColor = True
        Me.btnClear.Visible = False
        '
        'frmUserDetail
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(534, 331)
        Me.Controls.Add(Me.btnClear)
        Me.Controls.Add(Me.txtUSER_MEI_KANA)
        Me.Controls.Add(Me.txtUSER_MEI)
        Me.Controls.Add(Me.txtUSER_ID)
        Me.Controls.Add(Me.cmbRole)
        Me.Controls.Add(Me.LabelRole)
        Me.Controls.Add(Me.LabelTantoshaKana)
        Me.Controls.Add(Me.LabelTantoshaMei)
        Me.Controls.Add(Me.LabelTantoshaID)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.pnlInitPW)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmUserDetail"
        Me.Text = "ユーザ入力"
        Me.pnlInitPW.ResumeLayout(False)
        Me.pnlInitPW.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnEnd As Button
    Friend WithEvents btnExc As Button
    Friend WithEvents LabelTantoshaKana As Label
    Friend WithEvents LabelTantoshaMei As Label
    Friend WithEvents LabelTantoshaID As Label
    Friend WithEvents LabelRole As Label
    Friend WithEvents cmbRole As ComboBox
    Friend WithEvents pnlInitPW As Panel
    Friend WithEvents btnRandom As Button
    Friend WithEvents LabelINIT_PASSWD As Label
    Friend WithEvents txtUSER_MEI_KANA As TextBox
    Friend WithEvents txtUSER_MEI As TextBox
    Friend WithEvents txtUSER_ID As TextBox
    Friend WithEvents txtINIT_PASSWD As TextBox
    Friend WithEvents btnClear As Button
End Class
