' Sets up the 契約者登録 entry form. The constructor stores the calling form, the processing mode, the
' target IDs and the flags, and keeps the designer title. On Load the form turns on key preview,
' finds its owner form, attaches control events, creates its log, fills the combo boxes and then
' prepares the screen for the chosen mode. It then applies operation permissions and clears any
' grid selection before showing the base tab.
Option Explicit On
Imports Microsoft.VisualBasic.FileIO
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports System.Runtime.CompilerServices

Partial Public Class frmKYSEnt
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"

#End Region

    Private WithEvents _frmKYSHoshoEnt As frmKYSHoshoEnt

    Private _log4netLogName As String = "契約者登録"

    Public Property sFurikaeList As New CommonStruct.FurikaeList

    Public sKYSMst As New CommonStruct.KYSMst
    Public Property ShowFinancial As Boolean = False
    Public Property ShowPostal As Boolean = False
    Public Property ShowTransfer As Boolean = False

    Private _flgDirty As Boolean = False

    Private _blnUpdKYSKouza As Boolean = False

    Private _blnUpdKYSShougou As Boolean = False

    Private _strBANK_CD_F As String = String.Empty
    Private _strBANK_CD_R As String = String.Empty


    Private _isValidationFailed As Boolean = False

    Private _dicKYSHosho As New Dictionary(Of Integer, Tuple(Of String, DataTable))

    ''' <summary>
    ''' Optional values of -1, an empty string and False mean the target was not given. The mode is
    ''' handled later in Load.
    ''' </summary>
    Sub New(ByVal frmOya As Form, ByVal mode As Integer, _
            Optional ByVal targetKYSID As Integer = -1, Optional ByVal tarbukkenID As String = "", _
            Optional ByVal intKbn As Integer = -1, _
            Optional ByVal intRow As Integer = -1, _
            Optional ByVal blnFlg As Boolean = False)

        ' この呼び出しはデザイナーで必要です。
        intMode = mode
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya
        _KYS_ID = targetKYSID
        _BUKKEN_ID = tarbukkenID
        _intKbn = intKbn
        _intRow = intRow
        _blnAdd = blnFlg

        'フォームのタイトルをモジュール変数へ格納
        _strDefaultFormText = Me.Text

    End Sub

    Private Sub FrmKYSEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        'KeyPreviewにtrueを設定し先にフォームでキーイベントを取得 20220318
        Me.KeyPreview = True
        ' With KeyPreview on, FrmKYSEnt_KeyDown receives each key before the focused control does.
        AddHandler Me.KeyDown, AddressOf FrmKYSEnt_KeyDown

        ' Owner is cast to the type that matches the name of frmOya, so the form must be shown
        ' with that caller as its owner. Any other caller name leaves both references unset.
        If _frm.Name = "frmKYSList" Then
            _frmKYSList = CType(Me.Owner, frmKYSList)
        ElseIf _frm.Name = "frmKeiyakuEnt" Then
            _frmKeiyakuEnt = CType(Me.Owner, frmKeiyakuEnt)
        End If
        'イベントの設定
        SetCtrlEvent()

        CreateCustomLog(_log4netLogName)

        'コンボの設定
        SetCmb()

        Dim cMsg As New CommonMsg

        ' Mode 1 sets up a new entry, 2 an update and 3 a delete. Any other value shows message
        ' E0028, and loading still continues to apply permissions.
        Select Case intMode
            Case 1
                '新規時

                SetIns()
            Case 2
                '更新時
                SetUpd()

            Case 3
                SetDel()

            Case Else
                '処理モード不正
                cMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため契約者入力の起動", "", "", "", "")
        End Select

        '操作権限
        SosaKengen()

        '一覧の選択解除
        tabMain.SelectedTab = tabKouza
        dgvKYSShougouList.ClearSelection()
        tabMain.SelectedTab = tabHosho
        dgvKYSHoshoList.ClearSelection()
        tabMain.SelectedTab = tabBase

    End Sub

    ''' <summary>
    ''' Each tab, group box, panel and the shougou grid is passed to SetEvent in turn.
    ''' </summary>
    Private Sub SetCtrlEvent()
        Call SetEvent(tabBase.Controls)
        Call SetEvent(tabRenraku.Controls)
        Call SetEvent(tabSofu.Controls)
        Call SetEvent(tabKouza.Controls)
        Call SetEvent(tabHosho.Controls)
        Call SetEvent(grpKYS_KBN.Controls)
        Call SetEvent(grpGENDER.Controls)
        Call SetEvent(pnlKinmu.Controls)
        Call SetEvent(pnlBank_F.Controls)
        Call SetEvent(pnlBank_R.Controls)
        Call SetEvent(pnlYucho_F.Controls)
        Call SetEvent(pnlYucho_R.Controls)
        Call SetEvent(dgvKYSShougouList.Controls)
    End Sub

End Class
