' Holds the form's per-instance state, which is a log name, update and validation flags that all
' start False, and two integers that start at -1, and builds the form around a reference to a
' parent form.
Option Strict On


Partial Public Class frmKanrizyoho
    Inherits System.Windows.Forms.Form

    Private _log4netLogName As String = "管理情報設定"

    ''' <summary>
    ''' Starts at -1. ChkSelectedDgvList sets it from column 5 of the selected row.
    ''' </summary>
    Private _furikomisakiKBN As Integer = -1
    Private _flgDirty As Boolean = False
    Private _blnUpdTax As Boolean = False
    Private _blnUpdBank As Boolean = False
    Private _blnUpdSeikyuNyukin_Maitsuki As Boolean = False
    Private _blnUpdSeikyuNyukin_Keiyaku As Boolean = False
    Private _blnUpdSeikyuNyukin_Koshin As Boolean = False
    Private _blnUpdKojoNyukin_Maitsuki As Boolean = False
    Private _blnUpdKojoNyukin_Keiyaku As Boolean = False
    Private _blnUpdKojoNyukin_Koshin As Boolean = False

    Private _blnUpdCompany As Boolean = False

    Private _intFurikaeInfoId As Integer = -1
    Private _ShowPostal As Boolean = False
    Private _ShowKanrizyoho As Boolean = False
    Private _isValidationFailed As Boolean = False
    Private _isPostCdFailed As Boolean = False
    Private _isTelFailed As Boolean = False
    Private _isFaxFailed As Boolean = False

    ''' <summary>
    ''' Keeps the caller's form in _frm so it stays reachable after construction.
    ''' </summary>
    Public Sub New(frmOya As System.Windows.Forms.Form)

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        ' Read only after InitializeComponent, so it captures whatever caption InitializeComponent
        ' left on the form.
        _strDefaultFormText = Me.Text
    End Sub

End Class
