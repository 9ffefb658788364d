<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRoomEnt_Park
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
        btnExc = New Button()
        btnEnd = New Button()
        Label1 = New Label()
        txtBUKKEN_NO = New TextBox()
        Label2 = New Label()
        txtROOM_NO = New TextBox()
        lblBukkenmei = New Label()
        cmbRoomClass = New ComboBox()
        Label4 = New Label()
        SuspendLayout()
        ' 
        ' btnExc
        ' 
        btnExc.BackColor = Color.Crimson
        btnExc.BackgroundImageLayout = ImageLayout.Center
        btnExc.Font = New Font("メイリオ", 11.25F, FontStyle.Bold, GraphicsUnit.Point)
        btnExc.ForeColor = SystemColors.ButtonHighlight
        btnExc.Location = New Point(329, 12)
        btnExc.Name = "btnExc"
        btnExc.Size = New Size(105, 35)
        btnExc.TabIndex = 2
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
        btnEnd.Location = New Point(450, 12)
        btnEnd.Name = "btnEnd"
        btnEnd.Size = New Size(105, 35)
        btnEnd.TabIndex = 3
        btnEnd.Text = "終了"
        btnEnd.TextAlign = ContentAlignment.BottomCenter
        btnEnd.UseVisualStyleBackColor = False
        ' 
        ' Label1
        ' 
        Label1.AutoSize = True
        Label1.Location = New Point(20, 79)
        Label1.Name = "Label1"
        Label1.Size = New Size(61, 20)
        Label1.TabIndex = 1
        Label1.Text = "物件番号"
        ' 
        ' txtBUKKEN_NO
        ' 
        txtBUKKEN_NO.ImeMode = ImeMode.Disable
        txtBUKKEN_NO.Location = New Point(100, 75)
        txtBUKKEN_NO.MaxLength = 9
        txtBUKKEN_NO.Name = "txtBUKKEN_NO"
        txtBUKKEN_NO.ReadOnly = True
        txtBUKKEN_NO.RightToLeft = RightToLeft.Yes
        txtBUKKEN_NO.Size = New Size(121, 27)
        txtBUKKEN_NO.TabIndex = 0
        txtBUKKEN_NO.TabStop = False
        ' 
        ' Label2
        ' 
        Label2.AutoSize = True
        Label2.Location = New Point(20, 114)
        Label2.Name = "Label2"
        Label2.Size = New Size(61, 20)
        Label2.TabIndex = 0
        Label2.Text = "部屋番号"
        ' 
        ' txtROOM_NO
        ' 
        txtROOM_NO.ImeMode = ImeMode.NoControl
        txtROOM_NO.Location = New Point(100, 110)
        txtROOM_NO.MaxLength = 16
        txtROOM_NO.Name = "txtROOM_NO"
        txtROOM_NO.Size = New Size(121, 27)
        txtROOM_NO.TabIndex = 0
        ' 
        ' lblBukkenmei
        ' 
        lblBukkenmei.BorderStyle = BorderStyle.FixedSingle
        lblBukkenmei.Location = New Point(225, 75)
        lblBukkenmei.Name = "lblBukkenmei"
        lblBukkenmei.Padding = New Padding(1)
        lblBukkenmei.Size = New Size(330, 27)
        lblBukkenmei.TabIndex = 23
        lblBukkenmei.Text = "物件名"
        ' 
        ' cmbRoomClass
        ' 
        cmbRoomClass.DropDownStyle = ComboBoxStyle.DropDownList
        cmbRoomClass.FormattingEnabled = True
        cmbRoomClass.Location = New Point(100, 145)
        cmbRoomClass.Name = "cmbRoomClass"
        cmbRoomClass.Size = New Size(121, 28)
        cmbRoomClass.TabIndex = 1
        ' 
        ' Label4
        ' 
        Label4.AutoSize = True
        Label4.Location = New Point(20, 149)
        Label4.Name = "Label4"
        Label4.Size = New Size(61, 20)
        Label4.TabIndex = 1
        Label4.Text = "部屋分類"
        ' 
        ' frmRoomEnt_Park
        ' 
        AutoScaleDimensions = New SizeF(96F, 96F)
        AutoScaleMode = AutoScaleMode.Dpi
        ClientSize = New Size(584, 211)
        Controls.Add(Label4)
        Controls.Add(cmbRoomClass)
        Controls.Add(lblBukkenmei)
        Controls.Add(txtROOM_NO)
        Controls.Add(Label2)
        Controls.Add(txtBUKKEN_NO)
        Controls.Add(Label1)
        Controls.Add(btnExc)
        Controls.Add(btnEnd)
        Font = New Font("メイリオ", 9.75F, FontStyle.Regular, GraphicsUnit.Point)
        Margin = New Padding(3, 4, 3, 4)
        Name = "frmRoomEnt_Park"
        Text = "駐車場登録"
        ResumeLayout(False)
        PerformLayout()
    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents lblBukkenmei As Label
    Friend WithEvents cmbRoomClass As ComboBox
    Friend WithEvents Label4 As Label
End Class
