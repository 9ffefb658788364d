Imports System.ComponentModel

''' <summary>
''' 進捗ダイアログ。渡された DoWork 処理を BackgroundWorker で実行し、その進捗を表示する。
''' ShowDialog の戻り値は OK（正常終了）、Cancel（ユーザがキャンセル）、Abort（処理中に例外）。
''' Abort のときは Error に例外が入る。
''' </summary>
Public Class frmProgressDialog

    Private ReadOnly _doWork As DoWorkEventHandler
    Private _error As Exception = Nothing

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="title">ダイアログのタイトル</param>
    ''' <param name="doWork">バックグラウンドで実行する処理</param>
    ''' <param name="count">処理件数（プログレスバーの最大値）</param>
    Public Sub New(ByVal title As String, ByVal doWork As DoWorkEventHandler, ByVal count As Integer)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Me.Text = title
        _doWork = doWork
        ' DoWork は ReportProgress に処理済み件数（1 から count）を渡すので、最大値は件数とする
        ProgressBar1.Minimum = 0
        ProgressBar1.Maximum = Math.Max(count, 0)
        ProgressBar1.Value = 0
    End Sub

    ''' <summary>
    ''' バックグラウンド処理で発生した例外（Abort のとき）
    ''' </summary>
    Public ReadOnly Property [Error] As Exception
        Get
            Return _error
        End Get
    End Property

    Private Sub FrmProgressDialog_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        ' 画面表示後に処理を開始する
        AddHandler bgWorker.DoWork, _doWork
        ' _doWork runs on a pool thread, while ProgressChanged and RunWorkerCompleted are raised
        ' back on the UI thread.
        bgWorker.RunWorkerAsync()
    End Sub

    ''' <summary>
    ''' Reports are clamped into the bar range, so with Maximum 10 a report of 12 shows 10 and a
    ''' report of -1 shows 0.
    ''' </summary>
    Private Sub BgWorker_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) Handles bgWorker.ProgressChanged
        ' 処理件数をプログレスバーの範囲に収めて表示する
        ProgressBar1.Value = Math.Min(Math.Max(e.ProgressPercentage, ProgressBar1.Minimum), ProgressBar1.Maximum)
        ' A report without UserState keeps the previous message on screen.
        If e.UserState IsNot Nothing Then
            lblMessage.Text = e.UserState.ToString
        End If
    End Sub

    ''' <summary>
    ''' IsBusy is already False here, so the close caused by setting DialogResult is not blocked by
    ''' FormClosing.
    ''' </summary>
    Private Sub BgWorker_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        ' 結果をダイアログの戻り値にする（設定するとダイアログは閉じる）
        If e.Error IsNot Nothing Then
            ' _error is set only on this Abort path and stays Nothing for OK and Cancel.
            _error = e.Error
            Me.DialogResult = DialogResult.Abort
        ElseIf e.Cancelled Then
            Me.DialogResult = DialogResult.Cancel
        Else
            Me.DialogResult = DialogResult.OK
        End If
    End Sub

    Private Sub BtnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' キャンセルを要求する。処理側が CancellationPending を見て終了する
        btnCancel.Enabled = False
        ' CancelAsync only sets CancellationPending, and the dialog stays open until the work
        ' returns. e.Cancelled is True only when the work sets e.Cancel.
        bgWorker.CancelAsync()
    End Sub

    Private Sub FrmProgressDialog_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' 処理中は閉じずにキャンセルを要求する
        If bgWorker.IsBusy Then
            ' A close request while the work is running is refused and turned into a cancel
            ' request, and the dialog closes later when a result is set.
            e.Cancel = True
            btnCancel.Enabled = False
            bgWorker.CancelAsync()
        End If
    End Sub

End Class
