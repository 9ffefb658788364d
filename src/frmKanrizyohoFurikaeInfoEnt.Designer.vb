<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmKanrizyohoFurikaeInfoEnt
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
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cmbFurikaeDate = New System.Windows.Forms.ComboBox()
        Me.cmbTaxKbn = New System.Windows.Forms.ComboBox()
        Me.txtFURIKAE_FEE = New System.Windows.Forms.TextBox()
        Me.cmbKouzaItem = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtFURIKAE_INFO_ID = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtFURIKAE_INFO_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.txtFURIKAE_INFO_MEI = New System.Windows.Forms.TextBox()
        Me.txtRCV_FILE_MEI = New System.Windows.Forms.TextBox()
        Me.txtSEND_FILE_MEI = New System.Windows.Forms.TextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtITKS_CD = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtKAMEITEN_NO = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtITKS_MEI_KANA = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(747, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 15
        Me.btnExc.Text = "実行"
        Me.btnExc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnExc.UseVisualStyleBackColor = False
        '
        'btnEnd
        '
        Me.btnEnd.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnEnd.BackColor = System.Drawing.Color.LightSeaGreen
        Me.btnEnd.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.btnEnd.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnEnd.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnEnd.Location = New System.Drawing.Point(868, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 16
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(23, 474)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(48, 28)
        Me.Label12.TabIndex = 143
        Me.Label12.Text = "税区分"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(23, 441)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(100, 27)
        Me.Label11.TabIndex = 141
        Me.Label11.Text = "振替手数料"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(23, 274)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(61, 28)
        Me.Label6.TabIndex = 140
        Me.Label6.Text = "自社口座"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(23, 141)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 27)
        Me.Label2.TabIndex = 132
        Me.Label2.Text = "口座振替名"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(23, 408)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 27)
        Me.Label10.TabIndex = 154
        Me.Label10.Text = "振替日"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbFurikaeDate
        '
        Me.cmbFurikaeDate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbFurikaeDate.FormattingEnabled = True
        Me.cmbFurikaeDate.Location = New System.Drawing.Point(174, 407)
        Me.cmbFurikaeDate.Name = "cmbFurikaeDate"
        Me.cmbFurikaeDate.Size = New System.Drawing.Size(133, 28)
        Me.cmbFurikaeDate.TabIndex = 9
        '
        'cmbTaxKbn
        '
        Me.cmbTaxKbn.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTaxKbn.FormattingEnabled = True
        Me.cmbTaxKbn.Location = New System.Drawing.Point(174, 474)
        Me.cmbTaxKbn.Name = "cmbTaxKbn"
        Me.cmbTaxKbn.Size = New System.Drawing.Size(133, 28)
        Me.cmbTaxKbn.TabIndex = 11
        '
        'txtFURIKAE_FEE
        '
        Me.txtFURIKAE_FEE.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFURIKAE_FEE.Location = New System.Drawing.Point(174, 441)
        Me.txtFURIKAE_FEE.MaxLength = 9
        Me.txtFURIKAE_FEE.Name = "txtFURIKAE_FEE"
        Me.txtFURIKAE_FEE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFURIKAE_FEE.Size = New System.Drawing.Size(100, 27)
        Me.txtFURIKAE_FEE.TabIndex = 10
        Me.txtFURIKAE_FEE.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'cmbKouzaItem
        '
        Me.cmbKouzaItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKouzaItem.FormattingEnabled = True
        Me.cmbKouzaItem.Location = New System.Drawing.Point(174, 274)
        Me.cmbKouzaItem.Name = "cmbKouzaItem"
        Me.cmbKouzaItem.Size = New System.Drawing.Size(300, 28)
        Me.cmbKouzaItem.TabIndex = 5
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(23, 109)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 27)
        Me.Label1.TabIndex = 130
        Me.Label1.Text = "口座振替ID"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFURIKAE_INFO_ID
        '
        Me.txtFURIKAE_INFO_ID.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtFURIKAE_INFO_ID.Location = New System.Drawing.Point(174, 109)
        Me.txtFURIKAE_INFO_ID.MaxLength = 9
        Me.txtFURIKAE_INFO_ID.Name = "txtFURIKAE_INFO_ID"
        Me.txtFURIKAE_INFO_ID.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtFURIKAE_INFO_ID.Size = New System.Drawing.Size(100, 27)
        Me.txtFURIKAE_INFO_ID.TabIndex = 0
        Me.txtFURIKAE_INFO_ID.TabStop = False
        Me.txtFURIKAE_INFO_ID.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label3.Location = New System.Drawing.Point(23, 175)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(100, 27)
        Me.Label3.TabIndex = 158
        Me.Label3.Text = "口座振替名カナ"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtFURIKAE_INFO_MEI_KANA
        '
        Me.txtFURIKAE_INFO_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtFURIKAE_INFO_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtFURIKAE_INFO_MEI_KANA.Location = New System.Drawing.Point(174, 175)
        Me.txtFURIKAE_INFO_MEI_KANA.MaxLength = 100
        Me.txtFURIKAE_INFO_MEI_KANA.Name = "txtFURIKAE_INFO_MEI_KANA"
        Me.txtFURIKAE_INFO_MEI_KANA.Size = New System.Drawing.Size(600, 27)
        Me.txtFURIKAE_INFO_MEI_KANA.TabIndex = 2
        '
        'txtFURIKAE_INFO_MEI
        '
        Me.txtFURIKAE_INFO_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtFURIKAE_INFO_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtFURIKAE_INFO_MEI.Location = New System.Drawing.Point(174, 142)
        Me.txtFURIKAE_INFO_MEI.MaxLength = 100
        Me.txtFURIKAE_INFO_MEI.Name = "txtFURIKAE_INFO_MEI"
        Me.txtFURIKAE_INFO_MEI.Size = New System.Drawing.Size(600, 27)
        Me.txtFURIKAE_INFO_MEI.TabIndex = 1
        '
        'txtRCV_FILE_MEI
        '
        Me.txtRCV_FILE_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtRCV_FILE_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtRCV_FILE_MEI.Location = New System.Drawing.Point(174, 241)
        Me.txtRCV_FILE_MEI.MaxLength = 500
        Me.txtRCV_FILE_MEI.Name = "txtRCV_FILE_MEI"
        Me.txtRCV_FILE_MEI.Size = New System.Drawing.Size(750, 27)
        Me.txtRCV_FILE_MEI.TabIndex = 4
        '
        'txtSEND_FILE_MEI
        '
        Me.txtSEND_FILE_MEI.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtSEND_FILE_MEI.ImeMode = System.Windows.Forms.ImeMode.[On]
        Me.txtSEND_FILE_MEI.Location = New System.Drawing.Point(174, 208)
        Me.txtSEND_FILE_MEI.MaxLength = 500
        Me.txtSEND_FILE_MEI.Name = "txtSEND_FILE_MEI"
        Me.txtSEND_FILE_MEI.Size = New System.Drawing.Size(750, 27)
        Me.txtSEND_FILE_MEI.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label5.Location = New System.Drawing.Point(23, 241)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(100, 27)
        Me.Label5.TabIndex = 162
        Me.Label5.Text = "受信ファイル名"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label4.Location = New System.Drawing.Point(23, 208)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(100, 27)
        Me.Label4.TabIndex = 160
        Me.Label4.Text = "送信ファイル名"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(23, 308)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 27)
        Me.Label7.TabIndex = 164
        Me.Label7.Text = "委託者コード"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtITKS_CD
        '
        Me.txtITKS_CD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtITKS_CD.Location = New System.Drawing.Point(174, 308)
        Me.txtITKS_CD.MaxLength = 20
        Me.txtITKS_CD.Name = "txtITKS_CD"
        Me.txtITKS_CD.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtITKS_CD.Size = New System.Drawing.Size(200, 27)
        Me.txtITKS_CD.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(23, 341)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 27)
        Me.Label8.TabIndex = 166
        Me.Label8.Text = "加盟店番号"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKAMEITEN_NO
        '
        Me.txtKAMEITEN_NO.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKAMEITEN_NO.Location = New System.Drawing.Point(174, 341)
        Me.txtKAMEITEN_NO.MaxLength = 20
        Me.txtKAMEITEN_NO.Name = "txtKAMEITEN_NO"
        Me.txtKAMEITEN_NO.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.txtKAMEITEN_NO.Size = New System.Drawing.Size(200, 27)
        Me.txtKAMEITEN_NO.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Label9.Location = New System.Drawing.Point(23, 374)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(100, 27)
        Me.Label9.TabIndex = 168
        Me.Label9.Text = "委託者カナ"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtITKS_MEI_KANA
        '
        Me.txtITKS_MEI_KANA.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.txtITKS_MEI_KANA.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtITKS_MEI_KANA.Location = New System.Drawing.Point(174, 374)
        Me.txtITKS_MEI_KANA.MaxLength = 100
        Me.txtITKS_MEI_KANA.Name = "txtITKS_MEI_KANA"
        Me.txtITKS_MEI_KANA.Size = New System.Drawing.Size(600, 27)
        Me.txtITKS_MEI_KANA.TabIndex = 8
        '
        'frmKanrizyohoFurikaeInfoEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.ClientSize = New System.Drawing.Size(984, 611)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtITKS_MEI_KANA)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtKAMEITEN_NO)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtITKS_CD)
        Me.Controls.Add(Me.txtRCV_FILE_MEI)
        Me.Controls.Add(Me.txtSEND_FILE_MEI)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtFURIKAE_INFO_MEI_KANA)
        Me.Controls.Add(Me.txtFURIKAE_INFO_MEI)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.cmbFurikaeDate)
        Me.Controls.Add(Me.cmbTaxKbn)
        Me.Controls.Add(Me.txtFURIKAE_FEE)
        Me.Controls.Add(Me.cmbKouzaItem)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFURIKAE_INFO_ID)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmKanrizyohoFurikaeInfoEnt"
        Me.Text = "口座振替詳細設定"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label12 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents cmbFurikaeDate As ComboBox
    Friend WithEvents cmbTaxKbn As ComboBox
    Friend WithEvents txtFURIKAE_FEE As TextBox
    Friend WithEvents cmbKouzaItem As ComboBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtFURIKAE_INFO_ID As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtFURIKAE_INFO_MEI_KANA As TextBox
    Friend WithEvents txtFURIKAE_INFO_MEI As TextBox
    Friend WithEvents txtRCV_FILE_MEI As TextBox
    Friend WithEvents txtSEND_FILE_MEI As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents txtITKS_CD As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtKAMEITEN_NO As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents txtITKS_MEI_KANA As TextBox
End Class
