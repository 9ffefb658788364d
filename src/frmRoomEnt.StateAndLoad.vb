' Sets up the room registration form, which is opened from a frmBukkenEnt with a mode, a
' property-list record and an optional room ID. The constructor stores these before the form
' loads. The Load handler then wires key and control events, sets up logging and combo boxes, and
' runs the setup for the chosen mode. Last, it focuses the room number box and calls SosaKengen.
Option Explicit On
Option Infer Off

Partial Public Class frmRoomEnt
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Form-wide record holders; only sBukkenList is filled here, by the constructor.
    ''' </summary>
    Public Property sBukkenList() As CommonStruct.BukkenList = Nothing
    Public Property sUserMst() As CommonStruct.UserMst = Nothing
    Public Property sYanushiMst() As CommonStruct.YanushiMst = Nothing
    Public Property sHoshoGysList() As CommonStruct.HoshoGysList = Nothing

    '-------------------------------------------------------------------------------
    'クラス各種定義
    '-------------------------------------------------------------------------------

    ''' <summary>
    ''' クラス名
    ''' </summary>
    ''' <remarks></remarks>
    Private _log4netLogName As String = "部屋登録"


    '2023/12/27 UPd Start
    '-------------------------------------------------------------------------------
    ' Form Propertiy　サフィックス
    '-------------------------------------------------------------------------------
    Public Property ShowUserKensaku As Boolean = False
    Public Property ShowOwnerKensaku As Boolean = False

    '2023/12/27 UPd End

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="mode">編集モード　1:新規 2:編集 3:削除</param>
    ''' <param name="structBukkenList">摘要事項物件リストTBL項目</param>
    ''' <param name="roomID">部屋ID</param>
    ''' <remarks></remarks>
    Public Sub New(frmOya As frmBukkenEnt, ByVal mode As Integer, Optional ByVal structBukkenList As Object = Nothing, _
                   Optional ByVal roomID As Integer = -1)

        ' Stored before InitializeComponent so that Load can branch on it later: 1 new, 2 edit, 3
        ' delete.
        intMode = mode
        sBukkenList = CType(structBukkenList, CommonStruct.BukkenList)

        InitializeComponent()

        _frmBukkenEnt = frmOya

        ' Stays -1 when the caller omits the room ID.
        _roomID = roomID
        ' Reads BukkenID from the converted record, so the caller must pass an object that
        ' converts to BukkenList.
        _bukkenID = sBukkenList.BukkenID

        '現在のテキスト部分を保持
        _strDefaultFormText = Me.Text

    End Sub

    Private Sub FrmRoomEnt_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load

        Me.Top = 11
        Me.Left = 11

        '---------------------------------------------------
        'イベントハンドラ設定
        '---------------------------------------------------

        'フォームの全コントロールでKeyPressイベントを捕捉する
        Me.KeyPreview = True
        AddHandler Me.KeyDown, AddressOf Me.FrmRoomEnt_KeyDown

        'パネル内コントロールにイベントを設定
        SetCtrlEvent()

        'ログ設定
        CreateCustomLog(_log4netLogName)

        'コンボボックス項目設定
        SetCmb()

        Dim objCommonMsg As New CommonMsg

        Select Case intMode
            Case 1 '新規
                SetIns()
            Case 2 '編集
                SetUpd()
            Case 3 '削除
                SetDel()
            Case Else
                ' Any mode other than 1, 2 or 3 only shows message E0028; loading still goes on,
                ' so focus is set and SosaKengen runs anyway.
                objCommonMsg.DispMsg("E0028", Me.Text, "処理モードが不正なため部屋情報登録の起動", "", "", "", "")
        End Select


        Me.ActiveControl = txtROOM_NO

        SosaKengen()

    End Sub


    ''' <summary>
    ''' 部屋入力パネルにイベントを設定
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCtrlEvent()

        'パネル内のコントロールにイベントを設定
        SetEvent(pnlRmInfo.Controls)
        ' SetEvent is given each tab's Controls collection in turn, as it was for the room panel
        ' above.
        SetEvent(tabKeiyaku.Controls)
        SetEvent(tabKeiyakujoken.Controls)
        SetEvent(tabNyukin.Controls)
        SetEvent(tabSeikyu.Controls)
        SetEvent(pnlFloorSize.Controls)
        SetEvent(pnlBukkenOwn.Controls)

    End Sub

End Class
