' Declares the controls and per-instance state of a Windows Forms data-entry form, as a Partial
' class marked DesignerGenerated. Most inputs are text boxes, combo boxes, a date picker and a
' check box, and several are paired with a search or list button and a display label or list box.
' The ReadOnly fields fix the mode and IDs when an instance is built, while the other fields stay
' reassignable.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Public Class frmYanushiKozyoEnt
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally guarantees the base class disposal runs even if disposing the components throws.
        Try
            ' When disposing is False, as on the finalizer path, managed components are left
            ' untouched, and components is Nothing if no container-tracked components were
            ' created.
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
    ''' WithEvents lets event handlers attach to these controls through Handles clauses, and
    ''' assigning a new control to a field moves that handler wiring to it.
    ''' </summary>
    Friend WithEvents btnExc As Button
    Friend WithEvents btnEnd As Button
    Friend WithEvents Label1 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents txtKOUJOSAKI_ID As TextBox
    Friend WithEvents btnKojyosaki_Search As Button
    Friend WithEvents Label3 As Label
    Friend WithEvents lblKOUJOSAKI_MEI As Label
    Friend WithEvents txtKOUJO_DATE As NullableDateTimePicker2
    Friend WithEvents Label5 As Label
    Friend WithEvents cmbKoujo As ComboBox
    Friend WithEvents Label6 As Label
    Friend WithEvents txtKOUJO_GAKU As TextBox
    Friend WithEvents Label7 As Label
    Friend WithEvents cmbTaxKbn As ComboBox
    Friend WithEvents cmbTaxRate As ComboBox
    Friend WithEvents Label8 As Label
    Friend WithEvents Label9 As Label
    Friend WithEvents txtTAX_GAKU As TextBox
    Friend WithEvents Label10 As Label
    Friend WithEvents txtBUKKEN_NO As TextBox
    Friend WithEvents btnBukken_Search As Button
    Friend WithEvents Label11 As Label
    Friend WithEvents lblBUKKEN_MEI As Label
    Friend WithEvents txtROOM_NO As TextBox
    Friend WithEvents Label13 As Label
    Friend WithEvents txtSOKINSAKI_KOUZA_SEQ As TextBox
    Friend WithEvents Label14 As Label
    Friend WithEvents lblSokinsakimei As Label
    Friend WithEvents txtBiko As TextBox
    Friend WithEvents Label16 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents chkBUNKATSU_FLG As CheckBox
    Friend WithEvents txtBUNKATSU_GAKU As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtBUNKATSU_NUM As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents lstRoom As ListBox
    Friend WithEvents lstSokinsaki As ListBox
    Friend WithEvents lblSOKIN_END_FLG_MEI As Label
    Friend WithEvents lblKOUJO_ID As Label
    Friend WithEvents txtROOM_ID As TextBox
    Friend WithEvents txtBUKKEN_ID As TextBox
    Friend WithEvents txtSOKIN_END_FLG As TextBox
    Friend WithEvents btnLst As Button
    Friend WithEvents btnLstSokinsaki As Button

    ''' <summary>
    ''' ReadOnly fields can be assigned only in their declaration or a constructor, so the mode and
    ''' the four IDs below cannot change after construction.
    ''' </summary>
    Private ReadOnly intMode As Integer '処理モード

    Private ReadOnly _koujoID As Integer
    Private ReadOnly _koujosakiID As String
    Private ReadOnly _bukkenID As String
    Private ReadOnly _roomID As String

    ''' <summary>
    ''' Unlike the IDs above, these two can be reassigned at any point in the form's life.
    ''' </summary>
    Private _keiyakuID As String
    Private _kySeq As String

    Private _strDefaultFormText As String

    Private _beforeUpdateTime As String


    ''' <summary>
    ''' Typed as the general Form base, unlike the two specific form fields below, so it can refer
    ''' to a form of any type.
    ''' </summary>
    Private _frm As Form

    Private _frmYanushiKozyoList As frmYanushiKozyoList
    Private _frmSokinShuturyoku_New As frmSokinShuturyoku


End Class
