<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class UCDeteYMText
    Inherits System.Windows.Forms.UserControl

    'UserControl はコンポーネント一覧をクリーンアップするために dispose をオーバーライドします。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(UCDeteYMText))
        txtDateYM = New DateTimePicker()
        cmdAfter = New Button()
        cmdBefore = New Button()
        SuspendLayout()
        ' 
        ' txtDateYM
        ' 
        resources.ApplyResources(txtDateYM, "txtDateYM")
        txtDateYM.Format = DateTimePickerFormat.Custom
        txtDateYM.Name = "txtDateYM"
        txtDateYM.ShowUpDown = True
        ' 
        ' cmdAfter
        ' 
        resources.ApplyResources(cmdAfter, "cmdAfter")
        cmdAfter.MinimumSize = New Size(22, 24)
        cmdAfter.Name = "cmdAfter"
        cmdAfter.UseVisualStyleBackColor = True
        ' 
        ' cmdBefore
        ' 
        resources.ApplyResources(cmdBefore, "cmdBefore")
        cmdBefore.MinimumSize = New Size(22, 24)
        cmdBefore.Name = "cmdBefore"
        cmdBefore.UseVisualStyleBackColor = True
        ' 
        ' UCDeteYMText
        ' 
        resources.ApplyResources(Me, "$this")
        AutoScaleMode = AutoScaleMode.Font
        BackColor = Color.Transparent
        Controls.Add(cmdBefore)
        Controls.Add(cmdAfter)
        Controls.Add(txtDateYM)
        Name = "UCDeteYMText"
        ResumeLayout(False)
    End Sub
    Friend WithEvents txtDateYM As DateTimePicker
    Friend WithEvents cmdAfter As Button
    Friend WithEvents cmdBefore As Button

End Class
