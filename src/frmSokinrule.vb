' Declares the designer-managed part of frmSokinrule: its Dispose override, its controls and the
' private state used by the form's other partial code. Three CustomDataGridView grids
' (dgvMaitsuki, dgvKeiyaku, dgvKoshin) share one column layout: a combo column, two text columns
' and a check box column. dgvMaitsuki and dgvKeiyaku are each paired with a "_koujo" grid whose
' columns are a combo, a text, two combos and a text. Buttons, labels, two text boxes and a
' NullableDateTimePicker2 complete the layout.
Imports System.Data.SqlClient
Imports System.Data.Common

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes the base disposal run even if disposing the components container
        ' throws.
        Try
            ' Managed components are released only on an explicit Dispose (disposing True) and
            ' only if the designer created the container; the finalizer path skips them.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' The base Form releases its own handles and child controls here, after the container
            ' has been cleaned up.
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets Handles clauses in the form's code bind to these controls, and assigning a
    ''' new instance to a field moves those handlers to it automatically.
    ''' </summary>
    Friend WithEvents dgvKoshin As CustomDataGridView
    Friend WithEvents cmbKoshin_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKoshin_Sokin As DataGridViewTextBoxColumn
    Friend WithEvents txtKoshin_Tesuryo As DataGridViewTextBoxColumn
    Friend WithEvents chkKoshin_Taino As DataGridViewCheckBoxColumn
    Friend WithEvents Label76 As Label
    Friend WithEvents dgvKeiyaku_koujo As CustomDataGridView
    Friend WithEvents cmbKeiyaku_Kozyo_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Kozyo_Kozyo As DataGridViewTextBoxColumn
    Friend WithEvents cmbKeiyaku_Kozyo_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbKeiyaku_Kozyo_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Kozyo_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents dgvKeiyaku As CustomDataGridView
    Friend WithEvents cmbKeiyaku_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Sokin As DataGridViewTextBoxColumn
    Friend WithEvents txtKeiyaku_Tesuryo As DataGridViewTextBoxColumn
    Friend WithEvents chkKeiyaku_Taino As DataGridViewCheckBoxColumn
    Friend WithEvents Label75 As Label
    Friend WithEvents dgvMaitsuki_koujo As CustomDataGridView
    Friend WithEvents cmbMaitsuki_Kozyo_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtMaitsuki_Kozyo_Kozyo As DataGridViewTextBoxColumn
    Friend WithEvents cmbMaitsuki_Kozyo_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbMaitsuki_Kozyo_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents txtMaitsuki_Kozyo_Zeigaku As DataGridViewTextBoxColumn
    Friend WithEvents dgvMaitsuki As CustomDataGridView
    Friend WithEvents cmbMaitsuki_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtMaitsuki_Sokin As DataGridViewTextBoxColumn
    Friend WithEvents txtMaitsuki_Tesuryo As DataGridViewTextBoxColumn
    Friend WithEvents chkMaitsuki_Taino As DataGridViewCheckBoxColumn
    Friend WithEvents Label30 As Label
    Friend WithEvents txtSeqNo As TextBox
    Friend WithEvents txtUpdateTime As TextBox
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents lblNyukinhi As Label
    Friend WithEvents lblNyukintsuki As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents lblSokinhi As Label
    Friend WithEvents lblSokintsuki As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents dtpShuryoDate As NullableDateTimePicker2
    Friend WithEvents Label85 As Label
    Friend WithEvents LabelShuryoDate As Label

    ''' <summary>
    ''' Being ReadOnly, the value can only be set in a declaration or constructor, so it stays fixed
    ''' for the form's lifetime.
    ''' </summary>
    Private ReadOnly intMode As Integer

    ' ログ用文字列

    Private _frm As Form    ' 呼び出し元フォーム

    Private sTargetUserInfo As CommonStruct.UserMst

    Private _bukken_Id As String    ' 物件ID
    Private _room_Id As String      ' 部屋ID

    Private _Key As String

    Private _strDefaultFormText As String       ' フォームのデフォルトテキスト

    Private _strBeforecmbNyukintsuki As Object     ' 編集前入金月
    Private _strBeforecmbSokintsuki As Object      ' 編集前送金月

    ''' <summary>
    ''' Holds the editing control a grid hands out while a text cell is being edited; a second field
    ''' tracks the editor for dgvMaitsuki_koujo separately.
    ''' </summary>
    Private TextEditCtrl As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvMaitsuki_koujo As DataGridViewTextBoxEditingControl
    Private colNo As Integer
    Private rowNo As Integer

    Private _frmBukkenEnt As frmBukkenEnt
    Private _frmRoomEnt As frmRoomEnt

    Private _keiyakuSKrule As DataTable

    ' 業務期間From
    Private _gyomuKikanFrom As DateTime

    ' 徴収時消費税率
    Private _decDefaultTaxRate As Decimal

    ' 保存前の送り先

End Class
