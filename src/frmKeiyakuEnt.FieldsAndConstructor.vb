' Sets up the state and layout of the 契約登録 form. Five KeyPress handlers each create a new Common
' instance and pass the event and sender to the matching Common method. Public CommonStruct
' properties start as new empty instances so that callers can read or fill them before the form is
' shown. The constructor copies the parent list form, the mode and the optional keys into fields.
' It then records the designer-set title and fixes the layout of the dgvTougetsu and dgvKeiyakusha
' grids.
Partial Public Class frmKeiyakuEnt
    Inherits System.Windows.Forms.Form

    '------------------------------------------------------------
    ' log4net定義
    '------------------------------------------------------------
    Dim _log4netLogName As String = "契約登録"

    ''' <summary>
    ''' Each handler makes its own Common object per keystroke, so no Common state carries over
    ''' between key presses.
    ''' </summary>
    Private Sub TextBox_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cls As Common = New Common
        cls.TextBox_KeyPress(sender, e)
    End Sub

    Private Sub NumericText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cls As Common = New Common
        cls.NumericText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cls As Common = New Common
        cls.NumericHyphenText_KeyPress(sender, e)
    End Sub

    Private Sub NumericHyphenDotText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cls As Common = New Common
        cls.NumericHyphenDotText_KeyPress(sender, e)
    End Sub

    Private Sub NumericDotText_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs)
        Dim cls As Common = New Common
        cls.NumericDotText_KeyPress(sender, e)
    End Sub



    ''' <summary>
    ''' Each property starts as a fresh instance rather than Nothing, so reading a member before
    ''' assignment does not throw a null reference.
    ''' </summary>
    Public Property sBukkenList As CommonStruct.BukkenList = New CommonStruct.BukkenList
    Public Property sKeiyakuList As CommonStruct.KeiyakuList = New CommonStruct.KeiyakuList
    Public Property sKYSMst As CommonStruct.KYSMst = New CommonStruct.KYSMst
    Public Property sUserMst As CommonStruct.UserMst = New CommonStruct.UserMst
    Public Property sYanushiMst As CommonStruct.YanushiMst = New CommonStruct.YanushiMst
    Public Property sHoshoGysList As CommonStruct.HoshoGysList = New CommonStruct.HoshoGysList
    Public Property sGyoshaMst As CommonStruct.GyoushaMst = New CommonStruct.GyoushaMst
    Public Shared Property FormInstance As frmKeiyakuEnt
    Dim WithEvents _frmBukken_kensaku As frmBukken_kensaku
    ''' <summary>
    ''' Declared with upper bound 2, so it holds three integers at indices 0 to 2.
    ''' </summary>
    Dim rowIndex(2) As Integer

    Dim com As Common = New Common
    Dim comMsg As CommonMsg = New CommonMsg

    ''' <summary>
    ''' Starts False, so a newly opened form counts as unchanged until something sets it.
    ''' </summary>
    Dim _flgDirty As Boolean = False              ' 変更有り：TRUE、変更無し：FALSE
    Dim _blnUpdgvKys As Boolean = False           ' 教室選択フラグ
    Dim _blnUpdgvYokutsuki As Boolean = False     ' 翌月ローン全データ取得フラグ
    Dim _blnUpdgvTougetsu As Boolean = False      ' 当月全データ取得フラグ
    Dim _blnUpdgvKeiyakusha As Boolean = False     ' 契約者全データ取得フラグ
    Dim _blnUpdgvGyosha As Boolean = False        ' 業者全データ取得フラグ
    Dim _blnUpdgvJikai As Boolean = False        ' 次回全データ取得フラグ
    Dim _blnUpdgvJikaiMaitsuki As Boolean = False     ' 次回翌月ローン全データ取得フラグ
    Dim _blnUpdgvMaitsuki As Boolean = False     ' 翌月ローン全データ取得フラグ
    Dim _blnUpdgvKeiyaku As Boolean = False     ' 契約者全データ取得フラグ
    Dim _blnUpdgvKoshin As Boolean = False        ' 業者全データ取得フラグ
    Dim _blnUpdgvMaitsuki_koujo As Boolean = False     '翌月ローン控除額全データ取得フラグ
    Dim _blnUpdgvKeiyaku_koujo As Boolean = False      '契約者控除額全データ取得フラグ
    Dim _blnUpdgvKoshin_koujo As Boolean = False      '業者控除額全データ取得フラグ


    Dim _blnFirst As Boolean = False
    Dim _beforeBukkenNo As String = ""
    Dim _isValidationFailed As Boolean = False
    Dim _beforeSokinsaki As String = ""    '遷移元がボタン、業者の確認時は送金先を記憶しておく

    Public Sub New(frmOya As frmKeiyakuList, Mode As Integer,
                   Optional Key As Object = Nothing,
                   Optional Key2 As Object = Nothing,
                   Optional targetUserInfo As Object = Nothing,
                   Optional bukkenNO As Object = Nothing,
                   Optional roomNO As Object = Nothing,
                   Optional kysID As Object = Nothing,
                   Optional tantoID As Object = Nothing,
                   Optional keiyakuClass As Object = Nothing,
                   Optional hoshoGysID As Object = Nothing,
                   Optional keiyakuRenewKbn As Object = Nothing)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        '呼び出し元
        Me._frmKL = frmOya

        '画面モード設定
        Me.intMode = Mode
        ' Key arguments are stored untyped as Object, and any argument the caller omits stays
        ' Nothing.
        sTargetUserInfo = targetUserInfo
        _Key = Key
        _KySeq = Key2
        _bukkenNO = bukkenNO
        _roomNO = roomNO
        _kysID = kysID
        _tantoID = tantoID
        _keiyakuClass = keiyakuClass
        _hoshoGysID = hoshoGysID
        _keiyakuRenewKbn = keiyakuRenewKbn
        ' The title is read after InitializeComponent, so it holds the designer's text and can be
        ' restored later.
        _strDefaultFormText = Me.Text

        ' Freezes columns 0 to 4 of both grids so they stay visible during horizontal scrolling.
        ' Each grid needs at least five columns by this point, or the index lookup throws.
        For col As Integer = 0 To 4
            dgvTougetsu.Columns(col).Frozen = True
            Me.dgvKeiyakusha.Columns(col).Frozen = True
        Next

        ' vbCrLf breaks this header into two lines. The step requires dgvTougetsu to have at least
        ' eleven columns.
        dgvTougetsu.Columns(10).HeaderCell.Value = "フリーレント" & vbCrLf & "適用区分"
    End Sub

End Class
