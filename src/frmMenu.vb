' Designer-side half of a menu form, holding the controls it lays out as WithEvents fields plus a
' few fields for shared state. The constructor builds those controls, and Dispose releases the
' form's component container before the base form tears down the window.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmMenu
    Inherits System.Windows.Forms.Form

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Because these fields are WithEvents, any Handles clause on them is attached when a control
    ''' is assigned and detached when the field is replaced or cleared.
    ''' </summary>
    Friend WithEvents Label9 As Label
    Friend WithEvents RoundLabel9 As RoundLabel
    Friend WithEvents RoundLabel10 As RoundLabel
    Friend WithEvents RoundLabel11 As RoundLabel
    Friend WithEvents RoundLabel12 As RoundLabel
    Friend WithEvents Label5 As Label
    Friend WithEvents RoundLabel13 As RoundLabel
    Friend WithEvents RoundLabel14 As RoundLabel
    Friend WithEvents btnSokinMeisai As RoundButton
    Friend WithEvents Label6 As Label
    Friend WithEvents RoundLabel15 As RoundLabel
    Friend WithEvents RoundLabel16 As RoundLabel
    Friend WithEvents btnAtena As RoundButton
    Friend WithEvents btnGyousha As RoundButton
    Friend WithEvents btnKYSList As RoundButton
    Friend WithEvents btnYanushiList As RoundButton
    Friend WithEvents RoundLabel17 As RoundLabel
    Friend WithEvents RoundLabel18 As RoundLabel
    Friend WithEvents btnPassword As RoundButton
    Friend WithEvents btnKanrizyoho As RoundButton
    Friend WithEvents btnMenuMenteList As RoundButton
    Friend WithEvents btnUser As RoundButton
    Friend WithEvents Label14 As Label
    Friend WithEvents RoundLabel19 As RoundLabel
    Friend WithEvents RoundLabel20 As RoundLabel
    Friend WithEvents btnGuide As RoundButton
    Friend WithEvents Label15 As Label
    Friend WithEvents RoundLabel21 As RoundLabel
    Friend WithEvents RoundLabel22 As RoundLabel
    Friend WithEvents RoundLabel23 As RoundLabel
    Friend WithEvents Button1 As Button
    Friend WithEvents Button2 As Button
    Friend WithEvents Button3 As Button
    Friend WithEvents btnKoteiKoujo As RoundButton
    Friend WithEvents btnKazyo As RoundButton
    Friend WithEvents btnKeiyaku_Koshin As RoundButton
    Friend WithEvents Label17 As Label
    Friend WithEvents btnSokinFileMake As RoundButton
    Friend WithEvents Label18 As Label
    Friend WithEvents btnHoshoGYS As RoundButton
    Friend WithEvents btnNyukinItemList As RoundButton
    Friend WithEvents btnAuthInfo As Button

#Region "共通定数・変数"
    Private _DispMode As Integer

    Private _strDefaultFormText As String

    ''' <summary>
    ''' Field initializers run before the constructor body, so com already exists by the time
    ''' InitializeComponent runs.
    ''' </summary>
    Private com As New Common
#End Region

    ''' <summary>
    ''' Point is a structure, so this holds (0,0) until something assigns it.
    ''' </summary>
    Private mousePoint As Point

    ''' <summary>
    ''' Every control field stays Nothing until InitializeComponent runs, so nothing may touch them
    ''' before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The Finally block lets the base form release its resources even if disposing the
        ' container throws.
        Try
            ' components stays Nothing when no component needed a container, and disposing is
            ' False on the finalizer path, where managed objects must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
