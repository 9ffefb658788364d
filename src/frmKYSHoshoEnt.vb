' Declares the controls and private state of a Windows Forms guarantor entry screen: name and
' kana, a masked postal code with a button, three address lines, relation and their labels.
' Private fields hold the launching contract form, that contract's ID and SEQ_NO, a flag for
' whether the screen came from it, an update time kept for the exclusive-access check, and a
' temporary guarantor DataTable.
Imports System.Data.SqlClient
Imports System.Net.Mail
Imports Microsoft.VisualBasic.Logging
Imports log4net
Imports log4net.Appender
Imports REMS.My.MySettingsProperty
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmKYSHoshoEnt
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents LabelGender As Label
    Friend WithEvents LabelHoshoKeisho As Label
    Friend WithEvents txtRELATION As TextBox
    Friend WithEvents txtADDR3 As TextBox
    Friend WithEvents txtADDR2 As TextBox
    Friend WithEvents txtADDR1 As TextBox
    Friend WithEvents LabelAddr3 As Label
    Friend WithEvents LabelAddr2 As Label
    Friend WithEvents LabelAddr1 As Label
    Friend WithEvents txtPOST_CD As MaskedTextBox
    Friend WithEvents btnPostal As Button
    Friend WithEvents LabelPostCD As Label
    Friend WithEvents LabelHoshoMeiKana As Label
    Friend WithEvents txtHOSHO_MEI_KANA As TextBox
    Friend WithEvents LabelHoshoMei As Label
    Friend WithEvents txtHOSHO_MEI As TextBox
    Friend WithEvents LabelRelation As Label

    ''' <summary>
    ''' Being ReadOnly, this can only be assigned in its declaration or in a constructor of this
    ''' class.
    ''' </summary>
    Private ReadOnly intMode As Integer


    ''' <summary>フォームタイトル保持用</summary>
    Private _strDefaultFormText As String

    ''' <summary>契約書起動元のフォームインスタンスをセット</summary>
    Private _frmKYSEnt As frmKYSEnt

    ''' <summary>契約書画面の契約基本ID</summary>
    Private _KYS_ID As Integer

    ''' <summary>契約書画面の契約基本SEQ_NO</summary>
    Private _SEQ_NO As Integer

    ''' <summary>契約書から遷移してきたかを判定する用</summary>
    Private _blnKeiyakuEntFlg As Boolean


    ''' <summary>排他チェック用に契約基本の更新日時をセットしておく（最初はサーバから取得したやつが入る）</summary>
    Private _beforeUpdateTime As String


    ''' <summary>テンポラリテーブルの保証人情報</summary>
    Private _tempKYSHoshoDt As DataTable

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' Components are released only on explicit disposal, not during finalization, and only
            ' when the container exists.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            ' Sits in Finally so the base form is disposed even if disposing the components
            ' throws.
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
