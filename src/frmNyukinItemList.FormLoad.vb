' Sets up the item maintenance list form when it loads. It places the form, applies operation
' permissions, starts a named log, and loads configured items, closing the form if that load
' fails. It then shows the data and makes each tab current in turn to clear its grids' selection.
' A form-level key handler makes Enter move focus like Tab, except inside grids.
Imports log4net
Partial Public Class frmNyukinItemList
    Inherits System.Windows.Forms.Form

    Private WithEvents _frmNyukinItemEnt As frmNyukinItemEnt
    Private WithEvents _frmNyukinItemAssociate As frmNyukinItemAssociate
    Private ReadOnly _log4netLogName As String = "入金項目メンテ"
    Private ReadOnly _systemMsgValue As String = "システム管理者にお問い合わせください"
    ''' <summary>
    ''' Set to True once the load sequence has finished showing the data.
    ''' </summary>
    Private _flgFirst As Boolean = False                        '初回表示フラグ
    Private _flgDirty As Boolean = False                        '変更フラグ
    Private _flgReference As Boolean = False                    '「参照のみ」フラグ
    Private sNyukinItemMst As New CommonStruct.NyukinItemMst
    Private comMsg As New CommonMsg                         'メッセージボックスのインスタンス生成
    Private com As New Common                               '共通のインスタンス生成

    ''' <summary>
    ''' Fixed class codes for the deposit-related grid; the caller gets a new array on each call.
    ''' </summary>
    Private Function GetAssociateClassKbnShikikin() As Integer()
        Return New Integer() {200, 201, 320, 400, 410}
    End Function

    Private Function GetAssociateClassKbnHoshokin() As Integer()
        Return New Integer() {210, 220, 330, 420, 430}
    End Function

    ''' <summary>
    ''' Keeps the owning form and the designer's title text so the title can be restored later.
    ''' </summary>
    Public Sub New(frmOya As Form)
        InitializeComponent()
        Me._frm = frmOya
        'コントロールの初期値を保存
        Me._strDefaultFormText = Me.Text
    End Sub

#Region "フォームロード"
    Private Sub FrmNyukinItemList_Load(sender As Object, e As EventArgs) Handles Me.Load
        '位置の調整
        Me.Top = 1
        Me.Left = 1
        Me.KeyPreview = True
        ' KeyPreview lets this handler see keys before the focused control does.
        AddHandler Me.KeyDown, New KeyEventHandler(AddressOf FrmNyukinItemList_KeyDown)

        '操作権限の判定
        SosaKengen()

        'ログの開始
        CreateCustomLog(Me._log4netLogName)

        'Configに設定してある項目をコボへ積む
        If Me.GetConfigSystemNyukinItem() = False Then
            ' A configuration load failure ends Load here, so no data is shown and no tab is
            ' reset.
            Me.Close()
            Return
        End If

        '前正規条件表示
        Me.SetDisp()

        'フラグを立てる
        Me._flgFirst = True

        ' Each tab is made current before its grids' selection is cleared. The normal tab is
        ' selected last so the form opens on it.
        Me.tabMain.SelectedTab = Me.tabNormal
        Me.dgvNormal.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabKeiyaku
        Me.dgvKeiyaku.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabUpdate
        Me.dgvUpdate.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabKaiyaku
        Me.dgvKaiyaku.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabVariableCost
        Me.dgvVariableCost.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabOtherSeikyu
        Me.dgvOtherSeikyu.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabPayment
        Me.dgvPayment.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabDeductCost
        Me.dgvDeductCost.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabAssociate
        Me.dgvShikikin.ClearSelection()
        Me.dgvHoshokin.ClearSelection()

        Me.tabMain.SelectedTab = Me.tabNormal

    End Sub

    Private Sub FrmNyukinItemList_KeyDown(sender As Object, e As KeyEventArgs)
        '現在アクティブなコントロールを取得
        Dim ctlWork As Control = Me.ActiveControl
        Dim strControlName As String = ""

        'アクティブなコントロールがない(フォームの空欄にフォーカスがある)場合があるので、判定を加える
        If ctlWork Is Nothing = False Then
            ' ToString on a control includes its type name, which the grid check below relies on.
            strControlName = ctlWork.ToString()
        End If

        'DataGridView(テキストボックスカラムの内部テキストボックス)でEnterを押下した場合は無視する
        If strControlName.Contains("DataGridView") = True _
            Or strControlName.Contains("dgv") = True Then
            ' Enter inside a grid or its cell editor is left to the grid. Elsewhere, Enter moves
            ' focus forward, or backward with Shift.
            Return
        End If

        'Enter操作
        If e.KeyCode = Keys.Enter Then
            'Shiftが押されていたらシフトを反転する
            Me.ProcessTabKey(e.Shift = False)

            'ビープ音が発生する為処理済にする
            e.Handled = True
        End If
    End Sub

#End Region

End Class
