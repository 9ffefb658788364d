' Search form that, using form-level key preview, turns Enter into Tab-order focus movement except
' on grids, and re-enables its calling form when disposed.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Public Class frmKeiyakusha_kensaku

    Private _frm As Form            '呼び出し元フォーム
    Private _dgvIndex As Integer    '選択した行番号を保持
    Private _frmKeiyakuEnt As frmKeiyakuEnt

    Public Sub New(ByVal frmOya As Form, Optional ByVal dgvIndex As Integer = -1)
        InitializeComponent()
        _frm = frmOya
        ' Defaults to -1 when the caller passes no row.
        _dgvIndex = dgvIndex
    End Sub

    Private Sub frmKeiyakusha_kensaku_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        ' Sets the calling form back to enabled once this form is gone.
        _frm.Enabled = True
    End Sub

    Private Sub frmKeiyakusha_kensaku_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Lets the form see key presses before the focused control does.
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf frmKeiyakusha_kensaku_KeyDown

        If _frm.Name = "frmKeiyakuEnt" Then
            _frmKeiyakuEnt = CType(Me.Owner, frmKeiyakuEnt)
        End If

    End Sub

    Private Sub frmKeiyakusha_kensaku_KeyDown(sender As Object, e As KeyEventArgs)
        Dim actControl As Control = Me.ActiveControl
        Dim actControlIs As String = ""

        If actControl IsNot Nothing Then
            ' The active control's text form is searched below for grid names.
            actControlIs = actControl.ToString
        End If

        'データグリッドビューの時以外

        If Not (actControlIs.Contains("DataGridView") Or actControlIs.Contains("dgv")) Then

            If e.KeyCode = Keys.Enter Then
                ' Plain Enter moves focus forward, Shift+Enter backward.
                Me.ProcessTabKey(Not e.Shift) 'IMEオンでOKボタンを押せるのはＥｎｔｅｒのイベントが上書きされているため。
                ' Marks Enter as handled so the focused control does not also act on it.
                e.Handled = True
            End If

        End If

    End Sub

End Class
