' Clips a Label to a rounded rectangle whose corner diameter is Round, rebuilding the shape from
' the client size on each paint so it follows resizes.
Imports System
Imports System.Windows.Forms
Imports System.Drawing.Drawing2D


Public Class RoundLabel
    Inherits Label

    ' -----
    ' Property
    ' -----
    ' 角の大きさ
    Private pr = 10


    ' -----
    ' OnPaint
    ' -----
    Protected Overrides Sub OnPaint(ByVal pevent As PaintEventArgs)
        Dim gp As New GraphicsPath()
        '角の直径
        Dim r As Single = pr
        '描画範囲X座標
        Dim x As Single = 0
        '描画範囲Y座標
        Dim y As Single = 0
        '描画範囲の幅
        Dim width As Single = Me.ClientSize.Width
        '描画範囲の高さ
        Dim hight As Single = Me.ClientSize.Height
        'グラフィックスパスの開始
        gp.StartFigure()
        '左上
        gp.AddArc(x, y, r, r, 180, 90)
        '右上
        gp.AddArc(width - r, y, r, r, 270, 90)
        '右下
        gp.AddArc(width - r, hight - r, r, r, 0, 90)
        '左下
        gp.AddArc(x, hight - r, r, r, 90, 90)
        'グラフィックスパスの終了
        gp.CloseFigure()

        ' The new Region replaces the old one before the old one is disposed, so the control never
        ' holds a disposed Region, and the path can be released once the Region has been built
        ' from it.
        Dim oldRegion As Region = Me.Region
        Me.Region = New Region(gp)
        gp.Dispose()
        If oldRegion IsNot Nothing Then oldRegion.Dispose()
        MyBase.OnPaint(pevent)
    End Sub

    ' -----
    ' Round
    ' -----

    Public Property Round() As Single
        Get
            Return pr
        End Get
        Set(ByVal value As Single)
            pr = value
        End Set
    End Property


End Class
