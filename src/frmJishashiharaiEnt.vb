'*************************************************************************************************
'　処理概要：事社支払登録画面
'*************************************************************************************************

Imports Newtonsoft.Json
Imports System.Data.SqlClient
Imports log4net

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declared WithEvents so that event handlers with Handles clauses can bind to these controls'
    ''' events.
    ''' </summary>
    Friend WithEvents Label17 As Label
    Friend WithEvents TextBox1 As TextBox
    Friend WithEvents Label18 As Label
    Friend WithEvents txtRepeat As TextBox
    Friend WithEvents Label19 As Label
    Friend WithEvents cmbSOUSAI_ITEM As ComboBox
    Friend WithEvents lblSOSAI_NYUKIN_ID As Label
    Friend WithEvents lblSOSAI_SEQ_NO As Label

    ''' <summary>
    ''' ReadOnly, so it can be assigned only in a constructor or initializer and stays fixed for the
    ''' form's lifetime.
    ''' </summary>
    Private ReadOnly intMode As Integer
    Private _strDefaultFormText As String
    Private _frmJishashiharaiList As frmJishashiharaiList
    Private _frmSokinShuturyoku_New As frmSokinShuturyoku
    Private _frmKazyoDetail As frmKazyoDetail

    Private _payID As Integer
    Private _payKBN As Integer
    Private _payeeId As String
    Private _bukkenID As String
    Private _roomID As String
    Private _surplusID As String
    Private _keiyakuID As String
    Private _kySeq As String

    ''' <summary>
    ''' Held as a String, not a numeric type, so any arithmetic on it needs a conversion first.
    ''' </summary>
    Private _surplusGaku As String
    Private _beforeUpdateTime As String

    ''' <summary>
    ''' Typed as the general Form, so it can hold any form, unlike the typed form references above.
    ''' </summary>
    Private _frm As Form

    Private _beforeSousaiFlg As Boolean

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block makes the base class dispose run even if disposing the components
        ' throws.
        Try
            ' Components are released only on an explicit Dispose (disposing True); a finalizer
            ' call passes False and skips them. The Nothing check covers a form that never created
            ' a container.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub
End Class
