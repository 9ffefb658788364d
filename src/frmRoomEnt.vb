' Holds the designer half of a Windows Forms form: its input controls, three custom data grids
' with their typed columns, and the private fields the form's logic uses for its state. The
' Dispose override frees the designer's component container before handing off to the base form.
' Every private field starts at its type's default (0, False, Nothing or Date.MinValue) until
' other code assigns it, so that code must allow for the defaults.
Option Explicit On

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Try/Finally makes MyBase.Dispose run even if disposing the components throws, so the
        ' form's own handle and resources are still released.
        Try
            ' When disposing is False the call comes from finalization, and managed components
            ' must not be touched then. components stays Nothing if the designer added no
            ' components, so it is tested first.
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
    ''' WithEvents lets methods with Handles clauses attach to these controls, and the handlers
    ''' follow if the field is given a new control.
    ''' </summary>
    Friend WithEvents txtTANTO_ID As TextBox
    Friend WithEvents Label8 As Label
    Friend WithEvents txtROOM_SIZE As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbFloorPlan As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents cmbRoomClass As ComboBox
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents Label5 As Label
    Friend WithEvents txtOWN_END_DATE As NullableDateTimePicker2
    Friend WithEvents txtOWN_START_DATE As NullableDateTimePicker2
    Friend WithEvents txtKEIYAKU_END_DATE As NullableDateTimePicker2
    Friend WithEvents txtRoom_id As TextBox
    Friend WithEvents txtBukken_id As TextBox
    ''' <summary>
    ''' The three grids share one custom grid type. The column fields below are grouped by the name
    ''' prefixes Maitsuki, Koshin and Keiyaku, and the col-prefixed ones form a further set.
    ''' </summary>
    Friend WithEvents dgvMaitsuki As CustomDataGridView
    Friend WithEvents dgvKoshin As CustomDataGridView
    Friend WithEvents dgvKeiyaku As CustomDataGridView
    Friend WithEvents cmbMaitsuki_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtMaitsuki_Seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbMaitsuki_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbMaitsuki_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents cmbMaitsuki_Seikyutsuki As DataGridViewComboBoxColumn
    Friend WithEvents colSOKIN_SEQ_NO As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_OWNER_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colOWN_KIKAN As DataGridViewTextBoxColumn
    Friend WithEvents colKANRI_KEITAI_MEI As DataGridViewTextBoxColumn
    Friend WithEvents colGYOMU_KIKAN As DataGridViewTextBoxColumn
    Friend WithEvents colSOKIN_DATE As DataGridViewTextBoxColumn
    Friend WithEvents colKANRI_FEE As DataGridViewTextBoxColumn
    Friend WithEvents txtFLOOR_COUNT As TextBox
    Friend WithEvents lblRow As Label
    Friend WithEvents cmbKoshin_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKoshin_Seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbKoshin_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbKoshin_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents cmbKoshin_Seikyutsuki As DataGridViewComboBoxColumn
    Friend WithEvents txtKoshin_Tsuki As DataGridViewTextBoxColumn
    Friend WithEvents txtKoshin_Biko As DataGridViewTextBoxColumn
    Friend WithEvents cmbKeiyaku_Nyukin As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Seikyugaku As DataGridViewTextBoxColumn
    Friend WithEvents cmbKeiyaku_Zeikubun As DataGridViewComboBoxColumn
    Friend WithEvents cmbKeiyaku_Zeiritsu As DataGridViewComboBoxColumn
    Friend WithEvents cmbKeiyaku_Seikyutsuki As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Tsuki As DataGridViewTextBoxColumn
    Friend WithEvents chkKeiyaku_Azukari As DataGridViewCheckBoxColumn
    Friend WithEvents cmbKeiyaku_Azukari As DataGridViewComboBoxColumn
    Friend WithEvents txtKeiyaku_Biko As DataGridViewTextBoxColumn

    ''' <summary>
    ''' ReadOnly means it can be set only in a declaration or a constructor, so its value is fixed
    ''' for the life of the form instance.
    ''' </summary>
    Private ReadOnly intMode As Integer

    Private _strDefaultFormText As String 'フォームタイトル用（デフォルト）
    Private _frmBukkenEnt As frmBukkenEnt '物件入力ホーム画面
    Private _bukkenID As Integer '物件ID
    Private _roomID As Integer 'room(部屋ID)
    Private _key As String 'レコードキー

    ''' <summary>
    ''' It is kept as a String, so any comparison against it is a text comparison, not a date
    ''' comparison.
    ''' </summary>
    Private _beforeUpdateTime As String '更新前の時間

    ''' <summary>
    ''' Until it is assigned it holds Date.MinValue rather than
    ''' Nothing, so an unset value must be tested against that.
    ''' </summary>
    Private _dtmAfterOwnStartDate As Date
    ''' <summary>
    ''' Both this field and the next are Integers, so they read as 0 until assigned.
    ''' </summary>
    Private _ownKashinushiID As Integer '画面が開く時点の所有者ID
    Private _ownOwnerID As Integer '画面が開く時点の所有者ID
    ''' <summary>
    ''' Because it is declared WithEvents, assigning a new form instance here detaches handlers from
    ''' the old instance and attaches them to the new one.
    ''' </summary>
    Private WithEvents _frmSokinrule As frmSokinrule

    ''' <summary>
    ''' These stay Nothing until editing-control references are stored in them, so code that uses
    ''' them must test for Nothing first.
    ''' </summary>
    Private TextEditCtrl_dgvMaitsuki As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvKeiyaku As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvKoshin As DataGridViewTextBoxEditingControl
    Private colNo As Integer
    Private rowNo As Integer

    ' 更新判定フラグ
    Private _flgDirty As Boolean
    ''' <summary>
    ''' One flag per grid, each False by default, so each grid's change state can be tracked on its
    ''' own.
    ''' </summary>
    Private _blnUpdgvMaitsuki As Boolean
    Private _blnUpdgvKeiyaku As Boolean
    Private _blnUpdgvKoshin As Boolean
    Private _isValidationFailed As Boolean

    '登録ボタン押下されたか
    Private _isEntryEndDate As Boolean

    ''' <summary>
    ''' It defaults to 0 until assigned.
    ''' </summary>
    Private _intOwnClassCd As Integer

End Class
