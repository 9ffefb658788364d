' Holds the fields and constructor of the remittance-rule form. The constructor records the
' calling form, a mode value, optional building, room and key identifiers and target user
' information, and keeps a typed reference when the caller's Name matches one of two entry forms.
' Boolean flags track dirty state, failed validation and which grids need redisplay. The key-press
' handlers pass each event on to a shared Common instance.
Imports System.Data.SqlClient

Partial Public Class frmSokinrule
    Inherits System.Windows.Forms.Form

#Region "定数/変数"
    ' ログ用の名称
    Private ReadOnly _log4netLogName As String = "送金ルール"
    ' メッセージ関連のクラス
    Dim comMsg As New CommonMsg
    Dim com As New Common

    ' フラグ
    Private _flgDirty As Boolean = False

    '再表示
    Private _blnUpdgvMaitsuki As Boolean = False
    Private _blnUpdgvKeiyaku As Boolean = False
    Private _blnUpdgvKoshin As Boolean = False

    '月次控除再表示
    Private _blnUpdgvMaitsuki_koujo As Boolean = False
    '賃料控除再表示
    Private _blnUpdgvKeiyaku_koujo As Boolean = False
    '更新料控除再表示
    Private _blnUpdgvKoshin_koujo As Boolean = False

    ''賃貸借送金ルールリスト
    Private _blnUpKeiyaku_Sokinrule As Boolean = False

    Private _isValidationFailed As Boolean = False

    'オーナー情報
    Public Property sYanushiMst As CommonStruct.YanushiMst = Nothing

    Private _beforeSokinsaki As String = ""

#End Region

#Region "初期表示"
    ''' <summary>
    ''' 送金ルールフォームコンストラクタ
    ''' </summary>
    Public Sub New(frmOya As Form, Mode As Integer, Optional bukkenId As String = Nothing, Optional roomId As String = Nothing, Optional Key As String = Nothing, Optional targetUserInfo As Object = Nothing)
        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Me._frm = frmOya
        Me.intMode = Mode
        ' When the argument is omitted it defaults to Nothing, and an empty UserMst is stored.
        Me.sTargetUserInfo = targetUserInfo

        ' The check uses the parent's Name property, not its type. A parent with any other name
        ' leaves both typed parent references unset.
        If Me._frm.Name = "frmBukkenEnt" Then
            Me._frmBukkenEnt = CType(frmOya, frmBukkenEnt)
        ElseIf Me._frm.Name = "frmRoomEnt" Then
            Me._frmRoomEnt = CType(frmOya, frmRoomEnt)
        End If

        Me._Key = Key
        Me._bukken_Id = bukkenId
        Me._room_Id = roomId
        ' This is read after InitializeComponent, so it holds the title set by the designer.
        Me._strDefaultFormText = Me.Text

    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック処理
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As KeyPressEventArgs)
        ' None of the three KeyPress handlers has logic of its own. Each forwards sender and event
        ' arguments unchanged to the same-named method on com, so input rules for these boxes live
        ' there.
        com.TextBox_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック処理
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' テキストボックス入力チェック処理
    ''' </summary>
    Private Sub NumericHyphenDotText_KeyPress(sender As Object, e As KeyPressEventArgs)
        com.NumericHyphenDotText_KeyPress(sender, e)
    End Sub


#End Region

End Class
