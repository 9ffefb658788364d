<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmNyukinItemEnt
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
        Me.sptNyukinItem = New System.Windows.Forms.SplitContainer()
        Me.lblSETTEI_KBN_MEI = New System.Windows.Forms.Label()
        Me.lblSETTEI_KBN = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtNYUKIN_ITEM = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtNYUKIN_ITEM_MEI_PR = New System.Windows.Forms.TextBox()
        Me.txtNYUKIN_ITEM_MEI = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.cmbCLASS_KBN = New System.Windows.Forms.ComboBox()
        Me.lblElexp = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        CType(Me.sptNyukinItem, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptNyukinItem.Panel1.SuspendLayout()
        Me.sptNyukinItem.Panel2.SuspendLayout()
        Me.sptNyukinItem.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(278, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 20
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
        Me.btnEnd.Location = New System.Drawing.Point(399, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 21
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'sptNyukinItem
        '
        Me.sptNyukinItem.Location = New System.Drawing.Point(12, 63)
        Me.sptNyukinItem.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sptNyukinItem.Name = "sptNyukinItem"
        Me.sptNyukinItem.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptNyukinItem.Panel1
        '
        Me.sptNyukinItem.Panel1.Controls.Add(Me.lblSETTEI_KBN_MEI)
        Me.sptNyukinItem.Panel1.Controls.Add(Me.lblSETTEI_KBN)
        Me.sptNyukinItem.Panel1.Controls.Add(Me.Label1)
        '
        'sptNyukinItem.Panel2
        '
        Me.sptNyukinItem.Panel2.Controls.Add(Me.txtNYUKIN_ITEM)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.Label4)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.txtNYUKIN_ITEM_MEI_PR)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.txtNYUKIN_ITEM_MEI)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.Label3)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.Label11)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.cmbCLASS_KBN)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.lblElexp)
        Me.sptNyukinItem.Panel2.Controls.Add(Me.Label2)
        Me.sptNyukinItem.Size = New System.Drawing.Size(492, 385)
        Me.sptNyukinItem.SplitterDistance = 54
        Me.sptNyukinItem.SplitterWidth = 5
        Me.sptNyukinItem.TabIndex = 22
        '
        'lblSETTEI_KBN_MEI
        '
        Me.lblSETTEI_KBN_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSETTEI_KBN_MEI.Location = New System.Drawing.Point(244, 22)
        Me.lblSETTEI_KBN_MEI.Name = "lblSETTEI_KBN_MEI"
        Me.lblSETTEI_KBN_MEI.Size = New System.Drawing.Size(223, 27)
        Me.lblSETTEI_KBN_MEI.TabIndex = 5
        Me.lblSETTEI_KBN_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblSETTEI_KBN
        '
        Me.lblSETTEI_KBN.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSETTEI_KBN.Location = New System.Drawing.Point(167, 22)
        Me.lblSETTEI_KBN.Name = "lblSETTEI_KBN"
        Me.lblSETTEI_KBN.Size = New System.Drawing.Size(71, 27)
        Me.lblSETTEI_KBN.TabIndex = 4
        Me.lblSETTEI_KBN.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(25, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 27)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "設定区分"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNYUKIN_ITEM
        '
        Me.txtNYUKIN_ITEM.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNYUKIN_ITEM.Location = New System.Drawing.Point(167, 9)
        Me.txtNYUKIN_ITEM.Margin = New System.Windows.Forms.Padding(3, 3, 3, 0)
        Me.txtNYUKIN_ITEM.MaxLength = 4
        Me.txtNYUKIN_ITEM.Name = "txtNYUKIN_ITEM"
        Me.txtNYUKIN_ITEM.Size = New System.Drawing.Size(100, 27)
        Me.txtNYUKIN_ITEM.TabIndex = 0
        Me.txtNYUKIN_ITEM.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.txtNYUKIN_ITEM.WordWrap = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(25, 133)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(136, 27)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "入金項目名称印刷用"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtNYUKIN_ITEM_MEI_PR
        '
        Me.txtNYUKIN_ITEM_MEI_PR.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtNYUKIN_ITEM_MEI_PR.Location = New System.Drawing.Point(167, 133)
        Me.txtNYUKIN_ITEM_MEI_PR.MaxLength = 50
        Me.txtNYUKIN_ITEM_MEI_PR.Name = "txtNYUKIN_ITEM_MEI_PR"
        Me.txtNYUKIN_ITEM_MEI_PR.Size = New System.Drawing.Size(300, 27)
        Me.txtNYUKIN_ITEM_MEI_PR.TabIndex = 3
        Me.txtNYUKIN_ITEM_MEI_PR.WordWrap = False
        '
        'txtNYUKIN_ITEM_MEI
        '
        Me.txtNYUKIN_ITEM_MEI.ImeMode = System.Windows.Forms.ImeMode.On
        Me.txtNYUKIN_ITEM_MEI.Location = New System.Drawing.Point(167, 92)
        Me.txtNYUKIN_ITEM_MEI.MaxLength = 50
        Me.txtNYUKIN_ITEM_MEI.Name = "txtNYUKIN_ITEM_MEI"
        Me.txtNYUKIN_ITEM_MEI.Size = New System.Drawing.Size(300, 27)
        Me.txtNYUKIN_ITEM_MEI.TabIndex = 2
        Me.txtNYUKIN_ITEM_MEI.WordWrap = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(25, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(136, 27)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "入金項目名称"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(25, 173)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(136, 28)
        Me.Label11.TabIndex = 9
        Me.Label11.Text = "分類"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCLASS_KBN
        '
        Me.cmbCLASS_KBN.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCLASS_KBN.DropDownWidth = 200
        Me.cmbCLASS_KBN.FormattingEnabled = True
        Me.cmbCLASS_KBN.Location = New System.Drawing.Point(167, 173)
        Me.cmbCLASS_KBN.Name = "cmbCLASS_KBN"
        Me.cmbCLASS_KBN.Size = New System.Drawing.Size(200, 28)
        Me.cmbCLASS_KBN.TabIndex = 4
        '
        'lblElexp
        '
        Me.lblElexp.Location = New System.Drawing.Point(54, 50)
        Me.lblElexp.Name = "lblElexp"
        Me.lblElexp.Size = New System.Drawing.Size(391, 28)
        Me.lblElexp.TabIndex = 8
        Me.lblElexp.Text = "※入金項目は 1000～1999 の範囲で設定可能"
        Me.lblElexp.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(25, 8)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(136, 28)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "入金項目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmNyukinItemEnt
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 461)
        Me.Controls.Add(Me.sptNyukinItem)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmNyukinItemEnt"
        Me.Text = "入金項目入力(登録)"
        Me.sptNyukinItem.Panel1.ResumeLayout(False)
        Me.sptNyukinItem.Panel2.ResumeLayout(False)
        Me.sptNyukinItem.Panel2.PerformLayout()
        CType(Me.sptNyukinItem, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptNyukinItem.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents sptNyukinItem As SplitContainer
    Friend WithEvents lblSETTEI_KBN_MEI As Label
    Friend WithEvents lblSETTEI_KBN As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents lblElexp As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents cmbCLASS_KBN As ComboBox
    Friend WithEvents Label4 As Label
    Friend WithEvents txtNYUKIN_ITEM_MEI_PR As TextBox
    Friend WithEvents txtNYUKIN_ITEM_MEI As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents txtNYUKIN_ITEM As TextBox
End Class
