' Stand-in for the ScottPlot 4.1 members that frmOshiraseList calls, drawing with System.Drawing.
' Plot.YAxis の型(ScottPlot.Renderable.Axis)の代わり: 手動の目盛りと最小の表示幅。
Option Strict On
Option Explicit On

Namespace ScottPlot.Renderable

    ''' <summary>縦軸。Plot が描くときに目盛りの位置とラベル、最小の表示幅を読む。</summary>
    Public Class Axis

        Friend TickPositions As Double() = New Double() {}
        Friend TickLabels As String() = New String() {}
        Friend ZoomInLimit As Double = 0

        ''' <summary>目盛りを positions の位置に labels の文字で出す(自動の目盛りは出さない)。</summary>
        Public Sub ManualTickPositions(positions As Double(), labels As String())
            TickPositions = positions
            TickLabels = labels
        End Sub

        ''' <summary>軸の表示幅をこれより狭くしない。</summary>
        Public Sub SetZoomInLimit(minimumSpan As Double)
            ZoomInLimit = minimumSpan
        End Sub

    End Class

End Namespace
