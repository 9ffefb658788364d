' Prepares the entry form for one of three modes and ties it back to the form that opened it. The
' constructor stores the mode, the optional keys and the calling form. Load then wires key and
' control events, creates the log, fills the combo boxes, runs the setup for the chosen mode and
' applies operation rights. Ending the form, by the End button or by disposal, re-enables the
' calling form.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports log4net
Imports REMS.Library.Db
Imports REMS.Library.Utility


Partial Public Class frmYanushiKozyoEnt
    Inherits System.Windows.Forms.Form

    '本クラス内で利用する定数の定義
    Private ReadOnly _log4netLogName As String = "家主控除登録"

    '呼び出し時の引数

    Private _flgDirty As Boolean = False
    Private _flgFirstDisp As Boolean = False
    Private _intSakuseiMoto As Integer = 0
    Private _ShowBukkenKensaku As Boolean = False
    Private _ShowYanushiKensaku As Boolean = False
    Private _bunkatsuZangaku As Decimal = 0

    '呼び出し元のフォーム

    Private _beforeBukkenNo As String = ""

    Private _commonMsg As New CommonMsg
    Public Sub New(frmOya As Form, ByVal mode As Integer, Optional key As Int32 = -1, Optional koujosakiId As String = "", Optional bukkenID As String = "", Optional roomID As String = "", Optional keiyakuID As String = "", Optional kySeq As String = "")

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        intMode = mode
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        _frm = frmOya

        _koujoID = key
        _koujosakiID = koujosakiId
        _bukkenID = bukkenID
        _roomID = roomID
        _keiyakuID = keiyakuID
        _kySeq = kySeq

        ' Read after InitializeComponent, so this holds the title set by the designer.
        Me._strDefaultFormText = MyBase.Text
    End Sub
    Public Property ShowYanushiKensaku() As Boolean
        Get
            Return _ShowYanushiKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowYanushiKensaku = value
        End Set
    End Property

    Public Property ShowBukkenKensaku() As Boolean
        Get
            Return _ShowBukkenKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowBukkenKensaku = value
        End Set
    End Property

    Private Sub FrmYanushiKozyoEnt_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed

        '呼び出し元のFormを有効化
        _frm.Enabled = True
        ' Runs on disposal, so the calling form is re-enabled even when this form is closed some
        ' other way.
        Me.Close()
    End Sub
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        ' The End button reuses the disposal handler, which re-enables the caller and then closes
        ' the form.
        FrmYanushiKozyoEnt_Disposed(sender, e)
    End Sub

    Private Sub FrmYanushiKozyoEnt_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.KeyPreview = True
        Dim kp As New System.Windows.Forms.KeyEventHandler(AddressOf FrmKeiyakushaSeikyEnt_KeyDown)
        AddHandler KeyDown, kp


        ' The caller's Name chooses which typed field gets Owner; any other name leaves both
        ' fields unset.
        If (_frm.Name = "frmYanushiKozyoList") Then
            _frmYanushiKozyoList = Owner
        ElseIf (_frm.Name = "frmSokinShuturyoku") Then
            _frmSokinShuturyoku_New = Owner
        End If

        'イベントハンドラ設定　子ユーザーコントロール分も処理するようコントロール集合を渡す
        SetCtrlEvent()

        'ログテーブル作成
        Call CreateCustomLog(_log4netLogName)

        SetCmb()

        Dim msg As New CommonMsg
        ' Mode 1 sets up insert, 2 update and 3 delete; any other value only shows error E0028,
        ' and setup still goes on.
        Select Case intMode
            Case 1
                Call SetIns()
            Case 2
                Call SetUpd(-1)
            Case 3
                Call SetDel()
            Case Else
                Call msg.DispMsg("E0028", Me.Text, "処理モードが不正なため家主控除登録の起動", "", "", "", "")
        End Select

        Call SosaKengen()

        ' Set only after all setup and rights checks have run.
        _flgFirstDisp = True
    End Sub

    Private Sub SetCtrlEvent()

        Call SetEvent(Me.Controls)
    End Sub
End Class
