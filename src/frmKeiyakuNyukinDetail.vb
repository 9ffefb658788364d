' Declares the designer half of a Windows Forms dialog. It has a Dispose override that releases
' the components container, and WithEvents fields for the controls: four buttons plus two more,
' labels, two combo boxes, three text boxes, a nullable date picker, and a grid with fifteen text
' columns. Private fields keep references to other form instances and a few strings, so this state
' is shared by every method of the instance.
Imports System.Data.SqlClient
Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKeiyakuNyukinDetail
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes sure base-class disposal still runs if disposing the components
        ' container throws.
        Try
            ' components stays Nothing when no container-owned components were created, so the
            ' check avoids a null call. Disposal happens only when disposing is True, meaning an
            ' explicit Dispose rather than the finalizer path.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses bind to these controls. Assigning a new control to one of
    ''' these fields moves the handler binding to the new instance.
    ''' </summary>
    Friend WithEvents btnDel As Button
    Friend WithEvents btnUpd As Button
    Friend WithEvents btnIns As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents lblBukkenmei As Label
    Friend WithEvents lblKeiyakusha As Label
    Friend WithEvents lblSeikyuhi As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents lblSeikyugoukei As Label
    Friend WithEvents lblSeikyusaki As Label
    Friend WithEvents lblHeyabangou As Label
    Friend WithEvents dgvSeikyu As DataGridView
    Friend WithEvents btnIkkatsu As Button
    Friend WithEvents txtNyukin As NullableDateTimePicker2
    Friend WithEvents Label13 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents cmbNyukin As ComboBox
    Friend WithEvents cmbNyukin_KBN As ComboBox
    Friend WithEvents txtKeiyaku_id As TextBox
    Friend WithEvents txtSeikyu_id As TextBox
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents Label2 As Label
    Friend WithEvents lblSeikyutsuki As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents lblKeiyakubi As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents lblKeiyakukikanFrom As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents lblKeiyakukikanTo As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents lblKaiyakubi As Label
    Friend WithEvents btnSeikyuSokin As Button
    Friend WithEvents lblRow As Label
    ''' <summary>
    ''' Each column field is a DataGridViewTextBoxColumn, so grid cells hold and edit text. Numeric
    ''' or date meaning must be converted by whatever code reads the cells.
    ''' </summary>
    Friend WithEvents colSeikyu As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuSeq As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyukoumoku As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents colZeikubun As DataGridViewTextBoxColumn
    Friend WithEvents colZeigaku As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinid As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinSeq As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinbi As DataGridViewTextBoxColumn
    Friend WithEvents colNyukingaku As DataGridViewTextBoxColumn
    Friend WithEvents colMishugaku As DataGridViewTextBoxColumn
    Friend WithEvents colNyukinkbn As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyu_hid As DataGridViewTextBoxColumn
    Friend WithEvents colSeikyuSeq_hid As DataGridViewTextBoxColumn
    Friend WithEvents colKBN As DataGridViewTextBoxColumn

    Private _frm As System.Windows.Forms.Form
    Private _strDefaultFormText As String

    '自画面
    Private _frmKeiyakuNyukinEnt As frmKeiyakuNyukinEnt
    '前画面
    Private _frmKeiyakuNyukin As frmKeiyakuNyukin
    ''' <summary>
    ''' Each screen reference starts as Nothing, so code using one must check that it has been
    ''' assigned.
    ''' </summary>
    Private _frmKozaNyukin As frmKozaNyukin
    Private _frmNyukinJokyo As frmNyukinJokyo
    '次画面
    Private _frmSeikyuSokin As frmSeikyuSokin

    ''' <summary>
    ''' String fields default to Nothing, not an empty string, until something assigns them.
    ''' </summary>
    Private _Key As String
    Private _mode As String

    Private _seikyusaki As String
    Private _seikyumonth As String
    Private _keiyakuid As String

End Class
