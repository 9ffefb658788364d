' Stand-in for the ScottPlot 4.1 members that frmOshiraseList calls, drawing with System.Drawing.
' Plot.AddBar が返す棒の系列(ScottPlot.Plottable.BarPlot)の代わり。
Option Strict On
Option Explicit On

Imports System.Drawing

Namespace ScottPlot.Plottable

    ''' <summary>棒の系列。値と位置、塗りの色。</summary>
    Public Class BarPlot

        Friend ReadOnly Values As Double()
        Friend ReadOnly Positions As Double()
        ''' <summary>
        ''' Fixed at 0.8 here, whereas ScottPlot's BarPlot lets callers set BarWidth.
        ''' </summary>
        Friend ReadOnly BarWidth As Double = 0.8

        Friend Sub New(values As Double(), positions As Double())
            Me.Values = values
            Me.Positions = positions
        End Sub

        Public Property FillColor As Color = Color.Gray

        Friend ReadOnly Property MinPosition As Double
            Get
                Return If(Positions.Length = 0, 0, Positions.Min())
            End Get
        End Property

        Friend ReadOnly Property MaxPosition As Double
            Get
                Return If(Positions.Length = 0, 0, Positions.Max())
            End Get
        End Property

        Friend ReadOnly Property MinValue As Double
            Get
                Return If(Values.Length = 0, 0, Values.Min())
            End Get
        End Property

        Friend ReadOnly Property MaxValue As Double
            Get
                Return If(Values.Length = 0, 0, Values.Max())
            End Get
        End Property

    End Class

End Namespace
