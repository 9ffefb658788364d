' Designer-managed half of a Windows Forms form: it declares the labels, panels and search button
' placed on the form, plus private state fields. The Dispose override first releases the
' designer's component container, then always hands off to the base Form. The state fields hold a
' default caption, a parent form reference, an untyped plot object, two pairs of double and string
' arrays, a count, two strings and two integers.
Imports log4net
Imports Microsoft.VisualBasic.Logging
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmOshiraseList
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Finally ensures the base Form still releases its resources even if disposing the
        ' container throws.
        Try
            ' components stays Nothing when no non-visual components were added, and when
            ' disposing is False (finalizer path) managed objects are left untouched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Label21 As Label
    Friend WithEvents lblMonth_Shunyu As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents Label18 As Label
    Friend WithEvents Label17 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents Label20 As Label
    Friend WithEvents Label22 As Label
    Friend WithEvents Label24 As Label
    Friend WithEvents Label25 As Label
    Friend WithEvents btnSearch As Button
    Friend WithEvents Label26 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label28 As Label
    Friend WithEvents Label29 As Label
    Friend WithEvents lblRoomCount As Label

#Region " 変数 "

    ''' <summary>
    ''' デフォルトFormText
    ''' </summary>
    Private _strDefaultFormText As String

    '選択した親フォーム取得用
    Private _frm As Form

    '物件検索及び管理者検索を表示するかを判断する


    'グラフ用
    '’20240424変更(S)

    Dim plt As Object

    ' 結果を格納するためのリストを定義
    Private yPositions As Double()
    Private yLabels As String()

    ''' <summary>
    ''' Second position/label array pair, declared alongside the first.
    ''' </summary>
    Private yPositions2 As Double()
    Private yLabels2 As String()

    ' 結果を格納するためのリストを定義
    Private intCnt As Integer

    ' 結果を格納するためのリストを定義

    'Add 2024/10/31
    Private strNyukinItemS As String
    Private strNyukinItemT As String

    'Add 2024/11/22
    Private cancelRate As Integer
    Private emptyKikan As Integer

#End Region

End Class
