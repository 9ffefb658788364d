' Clips a Button to the ellipse that fills its client area by rebuilding its Region on every
' paint, then lets the base class draw inside it.
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D

Public Class EllipseButton
    Inherits Button

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        Dim gp As New GraphicsPath()
        gp.StartFigure()

        '楕円を追加する
        gp.AddEllipse(0, 0, Me.ClientSize.Width, Me.ClientSize.Height)

        gp.CloseFigure()

        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(gp)
        gp.Dispose()
        If oldRegion IsNot Nothing Then oldRegion.Dispose()

        MyBase.OnPaint(pevent)
    End Sub

End Class
