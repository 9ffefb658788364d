' A button that never takes focus, because its Selectable style is turned off.
Imports System.Windows.Forms

Public Class ucNotActiveCmd
    Inherits System.Windows.Forms.Button


    Public Sub New()
        'コントロールがアクティブにならないコード
        Me.SetStyle(ControlStyles.Selectable, False)
    End Sub

End Class
