' Serves as a detail form opened from one of three parent list forms, identified by the parent's
' Name. Closing it, by button or disposal, runs BtnEnd_Click once, which re-enables the parent and
' reruns that parent's search. The add button opens an entry form for the selected billing row and
' disables this form.
Imports log4net
Imports REMS.Common
Imports REMS.Dao
Imports REMS.Properties
Imports System.Data.SqlClient
Imports System.Net.Mail

' REMS                        変更履歴
'----------------------------------------------------------------------------------------
' NO   項目            Ver       日付           内容
' 1                                            新規作成 
Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    Dim comMsg As New CommonMsg
    Private com As New Common()
    ''' <summary>
    ''' Set on the first pass through BtnEnd_Click so the refresh and close run only once.
    ''' </summary>
    Dim _endDone As Boolean = False

    Public _log4netLogName As String = "請求詳細画面"


    ''' <summary>
    ''' Only a parent with one of the three known Names is stored in a typed field; any other parent
    ''' leaves them unset, and every Name check below then does nothing.
    ''' </summary>
    Public Sub New(frmOya As Form, key As Integer, Optional mode As String = "" _
                   , Optional seikyusaki As String = "", Optional seikyumonth As String = "" _
                   , Optional keiyakuid As String = "")

        InitializeComponent()

        _frm = frmOya
        _strDefaultFormText = Me.Text
        _Key = key
        _mode = mode
        _seikyusaki = seikyusaki
        _seikyumonth = seikyumonth
        _keiyakuid = keiyakuid

        If _frm.Name = "frmKeiyakuNyukin" Then  '契約中の一覧
            _frmKeiyakuNyukin = frmOya
        ElseIf _frm.Name = "frmKozaNyukin" Then '口座の一覧
            _frmKozaNyukin = frmOya
        ElseIf _frm.Name = "frmNyukinJokyo" Then    '入金状況
            _frmNyukinJokyo = frmOya
        End If

    End Sub
    ''' <summary>
    ''' Runs the end logic in case the form was disposed without the end button, then writes -1 into
    ''' the parent's lblRow.
    ''' </summary>
    Private Sub FrmKeiyakuNyukin_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed

        ''処理終了
        Call BtnEnd_Click(sender, e)

        '親画面へ遷移
        If _frm.Name = "frmKeiyakuNyukin" Then  '契約中の一覧
            _frmKeiyakuNyukin.lblRow.Text = -1
        ElseIf _frm.Name = "frmKozaNyukin" Then '口座の一覧
            _frmKozaNyukin.lblRow.Text = -1
        ElseIf _frm.Name = "frmNyukinJokyo" Then    '入金状況
        End If

    End Sub

    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' Me.Close below can dispose the form and re-enter here through the Disposed handler; this
        ' guard stops that second pass.
        If _endDone Then Exit Sub
        _endDone = True

        _frm.Enabled = True

        '検索処理
        If _frm.Name = "frmKeiyakuNyukin" Then  '契約中の一覧
            _frmKeiyakuNyukin.btnSearch_Click(sender, e)
        ElseIf _frm.Name = "frmKozaNyukin" Then '口座の一覧
            _frmKozaNyukin.btnSearch_Click(sender, e)
        ElseIf _frm.Name = "frmNyukinJokyo" Then    '入金状況
            _frmNyukinJokyo.BtnSearch_Click(sender, e)
        End If


        ' 画面を閉じる
        Me.Close()

    End Sub


    Private Sub btnIns_Click(sender As Object, e As EventArgs) Handles btnIns.Click

        ' Zero or several selected rows are rejected, because the entry form takes exactly one
        ' row's keys.
        If dgvSeikyu.SelectedRows.Count <> 1 Then
            comMsg.DispMsg("E0019", _strDefaultFormText)
            Return
        End If

        '相殺行選択理
        If dgvSeikyu.SelectedRows(0).Cells("colKBN").Value = Enums.NyukinKBN.Sousai Then

            ' Offset rows cannot be added to, so the message names the offset type and this
            ' button's caption.
            comMsg.DispMsg("E0034", _strDefaultFormText, "相殺", btnIns.Text)
            Exit Sub

        End If


        lblRow.Text = dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value

        ' The branches differ only in the mode passed, so a blank or whitespace mode reaches the
        ' entry form as an empty string.
        If Not String.IsNullOrWhiteSpace(_mode) Then

            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(
                Me,
                1,
                dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
                dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
                "", "", Nothing, _mode
                ) With {
                .Owner = Me
            }
        Else

            _frmKeiyakuNyukinEnt = New frmKeiyakuNyukinEnt(
            Me,
            1,
            dgvSeikyu.SelectedRows(0).Cells("colSeikyu_hid").Value,
            dgvSeikyu.SelectedRows(0).Cells("colSeikyuSeq_hid").Value,
            "", "", Nothing, ""
            ) With {
            .Owner = Me
            }
        End If

        _frmKeiyakuNyukinEnt.Show()

        ' Disabled after the entry form is shown, so this form stays locked while entry is in
        ' progress.
        Me.Enabled = False

    End Sub

End Class
