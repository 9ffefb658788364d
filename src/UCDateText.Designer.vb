<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class UCDateText
    Inherits System.Windows.Forms.UserControl

    'ユーザー コントロールがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> Protected Overrides Sub Dispose(ByVal disposing As Boolean)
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
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCDateText))
        Me.txtDate = New System.Windows.Forms.MaskedTextBox()
        Me.btnCal = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'txtDate
        '
        resources.ApplyResources(Me.txtDate, "txtDate")
        Me.txtDate.Name = "txtDate"
        Me.txtDate.ValidatingType = GetType(Date)
        '
        'btnCal
        '
        Me.btnCal.BackColor = System.Drawing.Color.Transparent
        Me.btnCal.BackgroundImage = My.Resources.Resources.UcDateImage
        resources.ApplyResources(Me.btnCal, "btnCal")
        Me.btnCal.FlatAppearance.BorderColor = System.Drawing.Color.White
        Me.btnCal.FlatAppearance.BorderSize = 0
        Me.btnCal.ForeColor = System.Drawing.Color.White
        Me.btnCal.Name = "btnCal"
        Me.btnCal.UseVisualStyleBackColor = False
        '
        'UCDateText
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Inherit
        Me.BackColor = System.Drawing.Color.White
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnCal)
        Me.Controls.Add(Me.txtDate)
        Me.Cursor = System.Windows.Forms.Cursors.Default
        Me.Name = "UCDateText"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtDate As System.Windows.Forms.MaskedTextBox
    Friend WithEvents btnCal As System.Windows.Forms.Button

End Class
