' Stand-in for the ScottPlot 4.1 members that frmOshiraseList calls, drawing with System.Drawing.
' ScottPlot.Plot の代わり: 棒グラフ(後から足した棒が上に描かれる)、手動の目盛りとラベル、PNG 保存。
Option Strict On
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports ScottPlot.Plottable
Imports ScottPlot.Renderable

Namespace ScottPlot

    ''' <summary>
    ''' 幅 × 高さ(ピクセル)の図。AddBar で足した棒を足した順に描き、SaveFig で PNG にする。
    ''' </summary>
    Public Class Plot

        Private ReadOnly _width As Integer
        Private ReadOnly _height As Integer
        Private ReadOnly _bars As New List(Of BarPlot)
        Private ReadOnly _yAxis As New Axis()
        Private _xTickPositions As Double() = New Double() {}
        Private _xTickLabels As String() = New String() {}
        Private _xMin As Double = Double.NaN
        Private _xMax As Double = Double.NaN
        Private _yMin As Double = Double.NaN
        Private _yMax As Double = Double.NaN

        Public Sub New(Optional width As Integer = 800, Optional height As Integer = 600)
            _width = width
            _height = height
        End Sub

        ''' <summary>縦軸(目盛りの位置とラベル、最小の表示幅)。</summary>
        Public ReadOnly Property YAxis As Axis
            Get
                Return _yAxis
            End Get
        End Property

        ''' <summary>
        ''' 棒の系列を足す。positions を省くと 0, 1, 2 … の位置。棒の幅は 0.8。
        ''' </summary>
        Public Function AddBar(values As Double(), Optional positions As Double() = Nothing) As BarPlot
            If positions Is Nothing Then
                positions = Enumerable.Range(0, values.Length).Select(Function(i) CDbl(i)).ToArray()
            End If
            Dim bar As New BarPlot(values, positions)
            _bars.Add(bar)
            Return bar
        End Function

        ''' <summary>横軸の目盛りを positions の位置に labels の文字で出す。</summary>
        Public Sub XTicks(positions As Double(), labels As String())
            _xTickPositions = positions
            _xTickLabels = labels
        End Sub

        ''' <summary>与えた端だけを固定する。ほかの端はデータから決める。</summary>
        Public Sub SetAxisLimits(Optional xMin As Double = Double.NaN, Optional xMax As Double = Double.NaN,
                                 Optional yMin As Double = Double.NaN, Optional yMax As Double = Double.NaN)
            If Not Double.IsNaN(xMin) Then _xMin = xMin
            If Not Double.IsNaN(xMax) Then _xMax = xMax
            If Not Double.IsNaN(yMin) Then _yMin = yMin
            If Not Double.IsNaN(yMax) Then _yMax = yMax
        End Sub

        ''' <summary>図を描いて PNG で保存し、保存したパスを返す。</summary>
        Public Function SaveFig(filePath As String) As String
            Using bmp As New Bitmap(_width, _height, PixelFormat.Format32bppArgb)
                Using g As Graphics = Graphics.FromImage(bmp)
                    Render(g)
                End Using
                ' Always writes PNG whatever the extension of filePath, while ScottPlot's SaveFig
                ' picks the image format from the extension.
                bmp.Save(filePath, ImageFormat.Png)
            End Using
            Return filePath
        End Function

        Private Sub Render(g As Graphics)
            g.SmoothingMode = SmoothingMode.None
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
            g.Clear(Color.White)

            ' 軸の範囲: データの端に棒の半幅と余白、縦は 0 から最大値の 1.1 倍。与えた端はそのまま。
            Dim xLo As Double = 0, xHi As Double = 1, yLo As Double = 0, yHi As Double = 1
            If _bars.Count > 0 Then
                xLo = _bars.Min(Function(b) b.MinPosition) - 0.5
                xHi = _bars.Max(Function(b) b.MaxPosition) + 0.5
                yLo = Math.Min(0, _bars.Min(Function(b) b.MinValue))
                yHi = Math.Max(0, _bars.Max(Function(b) b.MaxValue)) * 1.1
            End If
            If Not Double.IsNaN(_xMin) Then xLo = _xMin
            If Not Double.IsNaN(_xMax) Then xHi = _xMax
            If Not Double.IsNaN(_yMin) Then yLo = _yMin
            If Not Double.IsNaN(_yMax) Then yHi = _yMax
            If yHi - yLo < _yAxis.ZoomInLimit Then yHi = yLo + _yAxis.ZoomInLimit
            If yHi <= yLo Then yHi = yLo + 1
            If xHi <= xLo Then xHi = xLo + 1

            Using font As New Font(FontFamily.GenericSansSerif, 9.0F, FontStyle.Regular, GraphicsUnit.Point),
                  textBrush As New SolidBrush(Color.Black),
                  gridPen As New Pen(Color.FromArgb(230, 230, 230)),
                  framePen As New Pen(Color.Black)

                ' 描画域: 左は縦の目盛りラベルの幅、下は横のラベルの高さだけ空ける。
                Dim labelW As Single = 0
                ' Only manual ticks exist in this stub. With none set, an axis gets no grid lines,
                ' tick marks or labels, whereas ScottPlot places ticks automatically.
                For Each s As String In _yAxis.TickLabels
                    labelW = Math.Max(labelW, g.MeasureString(s, font).Width)
                Next
                Dim labelH As Single = g.MeasureString("0月", font).Height
                Dim area As New RectangleF(labelW + 10, labelH / 2 + 4, _width - labelW - 20, _height - labelH * 1.5F - 14)
                If area.Width < 1 OrElse area.Height < 1 Then
                    Return
                End If

                Dim px = Function(x As Double) CSng(area.Left + (x - xLo) / (xHi - xLo) * area.Width)
                Dim py = Function(y As Double) CSng(area.Bottom - (y - yLo) / (yHi - yLo) * area.Height)

                ' 目盛りの線(グリッド)
                For Each y As Double In _yAxis.TickPositions
                    If y >= yLo AndAlso y <= yHi Then g.DrawLine(gridPen, area.Left, py(y), area.Right, py(y))
                Next
                For Each x As Double In _xTickPositions
                    If x >= xLo AndAlso x <= xHi Then g.DrawLine(gridPen, px(x), area.Top, px(x), area.Bottom)
                Next

                ' 棒: 足した順に描くので、後の系列が前の系列の上に重なる。
                g.SetClip(area)
                For Each bar As BarPlot In _bars
                    Using fill As New SolidBrush(bar.FillColor)
                        For i As Integer = 0 To Math.Min(bar.Values.Length, bar.Positions.Length) - 1
                            Dim left As Single = px(bar.Positions(i) - bar.BarWidth / 2)
                            Dim right As Single = px(bar.Positions(i) + bar.BarWidth / 2)
                            Dim top As Single = py(Math.Max(0, bar.Values(i)))
                            Dim bottom As Single = py(Math.Min(0, bar.Values(i)))
                            If bottom > top Then g.FillRectangle(fill, left, top, right - left, bottom - top)
                        Next
                    End Using
                Next
                g.ResetClip()

                g.DrawRectangle(framePen, area.Left, area.Top, area.Width, area.Height)

                ' 縦の目盛りとラベル(右寄せ)
                Dim sfRight As New StringFormat() With {.Alignment = StringAlignment.Far, .LineAlignment = StringAlignment.Center}
                For i As Integer = 0 To Math.Min(_yAxis.TickPositions.Length, _yAxis.TickLabels.Length) - 1
                    Dim y As Double = _yAxis.TickPositions(i)
                    If y < yLo OrElse y > yHi Then Continue For
                    g.DrawLine(framePen, area.Left - 4, py(y), area.Left, py(y))
                    g.DrawString(_yAxis.TickLabels(i), font, textBrush, area.Left - 5, py(y), sfRight)
                Next

                ' 横の目盛りとラベル(中央)
                Dim sfCenter As New StringFormat() With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Near}
                For i As Integer = 0 To Math.Min(_xTickPositions.Length, _xTickLabels.Length) - 1
                    Dim x As Double = _xTickPositions(i)
                    If x < xLo OrElse x > xHi Then Continue For
                    g.DrawLine(framePen, px(x), area.Bottom, px(x), area.Bottom + 4)
                    g.DrawString(_xTickLabels(i), font, textBrush, px(x), area.Bottom + 5, sfCenter)
                Next
            End Using
        End Sub

    End Class

End Namespace
