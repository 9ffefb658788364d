' Clips a Button to a pill shape whose rounded ends are half circles as tall as the client area,
' rebuilt on each paint.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D


Public Class SideRoundButton
    Inherits Button

    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        ' For a 100x30 client area, the left half circle sweeps 90 to 270 degrees in a 30x30 box
        ' at x 0, and the right one sweeps 270 to 450 degrees at x 70.
        Dim gp As New GraphicsPath()
        '描画範囲X座標
        Dim x As Single = 0
        '描画範囲Y座標
        Dim y As Single = 0
        '描画範囲の幅
        Dim width As Single = MyBase.ClientSize.Width
        '描画範囲の高さ
        Dim hight As Single = MyBase.ClientSize.Height
        'グラフィックスパスの開始
        gp.StartFigure()
        '左端
        gp.AddArc(x, y, hight, hight, 90, 180)
        '右端
        gp.AddArc(width - hight, y, hight, hight, 270, 180)

        'グラフィックスパスの終了
        gp.CloseFigure()

        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(gp)
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        gp.Dispose()
        MyBase.OnPaint(pevent)
    End Sub

End Class
