<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class ucTextBoxColumn
    Inherits System.Windows.Forms.DataGridViewColumn


    'DataGridViewColumnはDataGridのカラムを表します。
    'DataGridViewColumnのクラスコンポーネントをコンポーネント一覧の
    'クリーンアップするため、「dispose」関数をオーバーライドします。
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

    'Windows フォームデザイナで必須です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォームデザイナを使用して修正できます。
    'コード エディターを使って修正しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        ucTextBox1 = New ucTextBox()
        ' 
        ' ucTextBox1
        ' 
        ucTextBox1.BackColor = Color.White
        ucTextBox1.BackgroundImageLayout = ImageLayout.None
        ucTextBox1.Cursor = Cursors.Default
        ucTextBox1.Location = New Point(0, 0)
        ucTextBox1.Margin = New Padding(0)
        ucTextBox1.Name = "ucTextBox1"
        ucTextBox1.Size = New Size(111, 22)
        ucTextBox1.TabIndex = 0
    End Sub
    Friend WithEvents ucTextBox1 As ucTextBox

End Class
