' Holds the per-instance state of a Windows Forms screen: a read-only mode that can only be set
' while the form is constructed, the calling contract list form, the passed key and update time,
' the target user record, grid positions, per-grid cell editors and a default tax rate. Option
' Strict On makes every narrowing conversion between these fields explicit.
Option Strict On

Imports log4net
Imports System.ComponentModel

''' <summary>
''' 解約入力
''' </summary>
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmKaiyakuEnt
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    '物件マスタ
    '家主マスタ
    'ユーザーマスタ
    'モード(1:新規、2:修正、3:参照）
    Private ReadOnly intMode As Integer
    'ログ出力名

    '元のフォーム名
    Private _strDefaultFormText As String

    '前画面
    Private _frmKL As frmKeiyakuList

    'キーとして渡された値
    Private _Key As String
    '非同期処理用引数
    Private _Key_2 As String

    'キーとして渡された値（更新時刻）
    Private _Updatetime As String
    '対象ユーザー情報
    Private sTargetUserInfo As CommonStruct.UserMst

    Private colNo As Integer
    Private rowNo As Integer

    ''' <summary>セル入力コントロール</summary>
    Private TextEditCtrl_dgvKaiyaku As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' Each grid has its own editing-control field, so each grid's in-cell text box can be held
    ''' separately.
    ''' </summary>
    Private TextEditCtrl_dgvAzukari As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvKaiyakuhi As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvSeikyu As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvYanushi As DataGridViewTextBoxEditingControl
    Private TextEditCtrl_dgvKaiyakutsuki_koujo As DataGridViewTextBoxEditingControl
    Private TextEditCtrl As DataGridViewTextBoxEditingControl

    ''' <summary>
    ''' Decimal keeps tax arithmetic in base ten, so a rate such as 0.1 is stored exactly.
    ''' </summary>
    Private _decDefaultTaxRate As Decimal

End Class
