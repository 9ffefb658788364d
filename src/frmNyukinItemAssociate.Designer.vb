<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNyukinItemAssociate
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
        Me.sptAssociate = New System.Windows.Forms.SplitContainer()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI = New System.Windows.Forms.Label()
        Me.lblNYUKIN_ITEM_KEIYAKU = New System.Windows.Forms.Label()
        Me.lblAssociateMei = New System.Windows.Forms.Label()
        Me.cmbCancelItem = New System.Windows.Forms.ComboBox()
        Me.LabelCancelItem = New System.Windows.Forms.Label()
        Me.cmbReturnItem = New System.Windows.Forms.ComboBox()
        Me.LabelReturnItem = New System.Windows.Forms.Label()
        Me.cmbUpdateItem = New System.Windows.Forms.ComboBox()
        Me.LabelUpdateItem = New System.Windows.Forms.Label()
        Me.cmbKeiyakuItem = New System.Windows.Forms.ComboBox()
        Me.LabelKeiyakuItem = New System.Windows.Forms.Label()
        CType(Me.sptAssociate, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.sptAssociate.Panel1.SuspendLayout()
        Me.sptAssociate.Panel2.SuspendLayout()
        Me.sptAssociate.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnExc
        '
        Me.btnExc.BackColor = System.Drawing.Color.Crimson
        Me.btnExc.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Center
        Me.btnExc.Font = New System.Drawing.Font("メイリオ", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point)
        Me.btnExc.ForeColor = System.Drawing.SystemColors.ButtonHighlight
        Me.btnExc.Location = New System.Drawing.Point(282, 11)
        Me.btnExc.Margin = New System.Windows.Forms.Padding(2)
        Me.btnExc.Name = "btnExc"
        Me.btnExc.Size = New System.Drawing.Size(105, 35)
        Me.btnExc.TabIndex = 22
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
        Me.btnEnd.Location = New System.Drawing.Point(403, 11)
        Me.btnEnd.Margin = New System.Windows.Forms.Padding(2)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(105, 35)
        Me.btnEnd.TabIndex = 23
        Me.btnEnd.Text = "終了"
        Me.btnEnd.TextAlign = System.Drawing.ContentAlignment.BottomCenter
        Me.btnEnd.UseVisualStyleBackColor = False
        '
        'sptAssociate
        '
        Me.sptAssociate.Location = New System.Drawing.Point(12, 63)
        Me.sptAssociate.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.sptAssociate.Name = "sptAssociate"
        Me.sptAssociate.Orientation = System.Windows.Forms.Orientation.Horizontal
        '
        'sptAssociate.Panel1
        '
        Me.sptAssociate.Panel1.Controls.Add(Me.Label1)
        Me.sptAssociate.Panel1.Controls.Add(Me.lblNYUKIN_ITEM_KEIYAKU_MEI)
        Me.sptAssociate.Panel1.Controls.Add(Me.lblNYUKIN_ITEM_KEIYAKU)
        Me.sptAssociate.Panel1.Controls.Add(Me.lblAssociateMei)
        '
        'sptAssociate.Panel2
        '
        Me.sptAssociate.Panel2.Controls.Add(Me.cmbCancelItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.LabelCancelItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.cmbReturnItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.LabelReturnItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.cmbUpdateItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.LabelUpdateItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.cmbKeiyakuItem)
        Me.sptAssociate.Panel2.Controls.Add(Me.LabelKeiyakuItem)
        Me.sptAssociate.Size = New System.Drawing.Size(495, 385)
        Me.sptAssociate.SplitterDistance = 110
        Me.sptAssociate.SplitterWidth = 5
        Me.sptAssociate.TabIndex = 24
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(26, 51)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(136, 27)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "契約時"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNYUKIN_ITEM_KEIYAKU_MEI
        '
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.Location = New System.Drawing.Point(248, 51)
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.Name = "lblNYUKIN_ITEM_KEIYAKU_MEI"
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.Size = New System.Drawing.Size(223, 27)
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.TabIndex = 8
        Me.lblNYUKIN_ITEM_KEIYAKU_MEI.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblNYUKIN_ITEM_KEIYAKU
        '
        Me.lblNYUKIN_ITEM_KEIYAKU.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNYUKIN_ITEM_KEIYAKU.Location = New System.Drawing.Point(171, 51)
        Me.lblNYUKIN_ITEM_KEIYAKU.Name = "lblNYUKIN_ITEM_KEIYAKU"
        Me.lblNYUKIN_ITEM_KEIYAKU.Size = New System.Drawing.Size(71, 27)
        Me.lblNYUKIN_ITEM_KEIYAKU.TabIndex = 7
        Me.lblNYUKIN_ITEM_KEIYAKU.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblAssociateMei
        '
        Me.lblAssociateMei.Location = New System.Drawing.Point(26, 24)
        Me.lblAssociateMei.Name = "lblAssociateMei"
        Me.lblAssociateMei.Size = New System.Drawing.Size(136, 27)
        Me.lblAssociateMei.TabIndex = 6
        Me.lblAssociateMei.Text = "敷金関連付け"
        Me.lblAssociateMei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbCancelItem
        '
        Me.cmbCancelItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbCancelItem.DropDownWidth = 200
        Me.cmbCancelItem.FormattingEnabled = True
        Me.cmbCancelItem.Location = New System.Drawing.Point(208, 147)
        Me.cmbCancelItem.Name = "cmbCancelItem"
        Me.cmbCancelItem.Size = New System.Drawing.Size(200, 28)
        Me.cmbCancelItem.TabIndex = 14
        '
        'LabelCancelItem
        '
        Me.LabelCancelItem.Location = New System.Drawing.Point(26, 147)
        Me.LabelCancelItem.Name = "LabelCancelItem"
        Me.LabelCancelItem.Size = New System.Drawing.Size(176, 28)
        Me.LabelCancelItem.TabIndex = 13
        Me.LabelCancelItem.Text = "敷引/解約引き(解約時)"
        Me.LabelCancelItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbReturnItem
        '
        Me.cmbReturnItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbReturnItem.DropDownWidth = 200
        Me.cmbReturnItem.FormattingEnabled = True
        Me.cmbReturnItem.Location = New System.Drawing.Point(208, 105)
        Me.cmbReturnItem.Name = "cmbReturnItem"
        Me.cmbReturnItem.Size = New System.Drawing.Size(200, 28)
        Me.cmbReturnItem.TabIndex = 12
        '
        'LabelReturnItem
        '
        Me.LabelReturnItem.Location = New System.Drawing.Point(26, 105)
        Me.LabelReturnItem.Name = "LabelReturnItem"
        Me.LabelReturnItem.Size = New System.Drawing.Size(176, 28)
        Me.LabelReturnItem.TabIndex = 11
        Me.LabelReturnItem.Text = "解約時(戻し)"
        Me.LabelReturnItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbUpdateItem
        '
        Me.cmbUpdateItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUpdateItem.DropDownWidth = 200
        Me.cmbUpdateItem.FormattingEnabled = True
        Me.cmbUpdateItem.Location = New System.Drawing.Point(208, 63)
        Me.cmbUpdateItem.Name = "cmbUpdateItem"
        Me.cmbUpdateItem.Size = New System.Drawing.Size(200, 28)
        Me.cmbUpdateItem.TabIndex = 10
        '
        'LabelUpdateItem
        '
        Me.LabelUpdateItem.Location = New System.Drawing.Point(26, 63)
        Me.LabelUpdateItem.Name = "LabelUpdateItem"
        Me.LabelUpdateItem.Size = New System.Drawing.Size(176, 28)
        Me.LabelUpdateItem.TabIndex = 9
        Me.LabelUpdateItem.Text = "更新時"
        Me.LabelUpdateItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbKeiyakuItem
        '
        Me.cmbKeiyakuItem.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbKeiyakuItem.DropDownWidth = 200
        Me.cmbKeiyakuItem.FormattingEnabled = True
        Me.cmbKeiyakuItem.Location = New System.Drawing.Point(208, 21)
        Me.cmbKeiyakuItem.Name = "cmbKeiyakuItem"
        Me.cmbKeiyakuItem.Size = New System.Drawing.Size(200, 28)
        Me.cmbKeiyakuItem.TabIndex = 8
        '
        'LabelKeiyakuItem
        '
        Me.LabelKeiyakuItem.Location = New System.Drawing.Point(26, 21)
        Me.LabelKeiyakuItem.Name = "LabelKeiyakuItem"
        Me.LabelKeiyakuItem.Size = New System.Drawing.Size(176, 28)
        Me.LabelKeiyakuItem.TabIndex = 7
        Me.LabelKeiyakuItem.Text = "敷引/解約引き(契約時)"
        Me.LabelKeiyakuItem.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'frmNyukinItemAssociate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 20.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(519, 461)
        Me.Controls.Add(Me.sptAssociate)
        Me.Controls.Add(Me.btnExc)
        Me.Controls.Add(Me.btnEnd)
        Me.Font = New System.Drawing.Font("メイリオ", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)
        Me.Margin = New System.Windows.Forms.Padding(3, 4, 3, 4)
        Me.Name = "frmNyukinItemAssociate"
        Me.Text = "敷金・保証金関連付設定"
        Me.sptAssociate.Panel1.ResumeLayout(False)
        Me.sptAssociate.Panel2.ResumeLayout(False)
        CType(Me.sptAssociate, System.ComponentModel.ISupportInitialize).EndInit()
        Me.sptAssociate.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents sptAssociate As SplitContainer
    Friend WithEvents Label1 As Label
    Friend WithEvents lblNYUKIN_ITEM_KEIYAKU_MEI As Label
    Friend WithEvents lblNYUKIN_ITEM_KEIYAKU As Label
    Friend WithEvents lblAssociateMei As Label
    Friend WithEvents LabelKeiyakuItem As Label
    Friend WithEvents cmbCancelItem As ComboBox
    Friend WithEvents LabelCancelItem As Label
    Friend WithEvents cmbReturnItem As ComboBox
    Friend WithEvents LabelReturnItem As Label
    Friend WithEvents cmbUpdateItem As ComboBox
    Friend WithEvents LabelUpdateItem As Label
    Friend WithEvents cmbKeiyakuItem As ComboBox
End Class
