''' <summary>
''' 進捗表示（モードレス）。呼び出し側が ProcessCount に件数を設定して Show し、
''' 処理ごとに ProgressBar1.Value を進め、終了時に Close する。
''' </summary>
Public Class frmProgressBar

    ''' <summary>
    ''' 処理件数（プログレスバーの最大値）
    ''' </summary>
    Public Property ProcessCount As Integer
        Get
            Return ProgressBar1.Maximum
        End Get
        Set(value As Integer)
            ProgressBar1.Minimum = 0
            ProgressBar1.Value = 0
            ProgressBar1.Maximum = Math.Max(value, 0)
        End Set
    End Property

End Class
