' Sets up the menu form when it loads and lets the user drag it by its client area. Load places
' the window at the top-left and records the default title. It shows the user and version labels,
' then runs menu setup, company setup, init, the DispMode read and the alert check inside one Try,
' logging any exception's stack trace so the form still opens. MouseDown stores the grab point in
' mousePoint, which MouseMove reads to shift the window. init walks every control and resets or
' restyles it by name fragment.
Imports log4net
Imports System.Configuration
Partial Public Class frmMenu
    Inherits System.Windows.Forms.Form

    'タイトルバー用定数
    ''' <summary>
    ''' Records where the left button went down, in form coordinates, so MouseMove can move the
    ''' window by the offset from that point. The And test also matches when other buttons are held
    ''' with the left one.
    ''' </summary>
    Private Sub Form1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            mousePoint = New Point(e.X, e.Y)
        End If
    End Sub
    Private Sub Form1_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If (e.Button And MouseButtons.Left) = MouseButtons.Left Then
            ' The form moves with the cursor, so e stays near the grab point; grabbing at (10,5)
            ' and moving to (14,5) adds 4 to Left.
            Me.Left += e.X - mousePoint.X
            Me.Top += e.Y - mousePoint.Y
        End If
    End Sub
    Private Sub frmMenu_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        'ログ用インスタンス生成
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        'フォーム座標左上
        Me.Top = 1
        Me.Left = 1

        'カスタムログ作成
        CreateCustomLog(Me.Text)

        'デフォルトのテキストを保持
        _strDefaultFormText = Me.Text

        RoundLabel23.Text = "     ユーザー：(" & sLoginInfo.LoginUserID & ")" & sLoginInfo.LoginUserMei
        'バージョン情報取得して表示
        Label17.Text = "Version「" & com.SetSystemVersion() & "」"

        ' A failure in any step skips the steps after it, so init or chkAlert may not run.
        Try

            'View有/無 制御
            setMenu()

            setCompanyStruct()
            init()

            '表示モードの取得
            _DispMode = CInt(ConfigurationManager.AppSettings.Get("DispMode"))

            'アラート情報

            chkAlert()

        Catch ex As Exception

            'エラーログ記録
            log.Error(ex.StackTrace)

        End Try


    End Sub
    Private Sub init()
        Dim com As New Common
        Dim cs() As Control = com.GetAllControls(Me)
        For Each c As Control In cs
            ' A name containing lbl or txt is cleared even if it also contains btn, since this
            ' branch is tested first.
            If c.Name.Contains("lbl") Or c.Name.Contains("txt") Then
                c.Text = Nothing
            ElseIf c.Name.Contains("cmb") Then
                c.Controls.Clear()
            ElseIf c.Name.Contains("btn") Then
                If c.Name.Contains("btnGuide") Then
                    Dim btn As ButtonBase = CType(c, RoundButton)
                    btn.FlatStyle = FlatStyle.Flat
                    btn.FlatAppearance.BorderSize = 0
                    btn.BackColor = Color.FromArgb(255, 255, 255)
                ElseIf c.Name.Contains("btnAuthInfo") Then

                Else
                    Dim btn As RoundButton = CType(c, RoundButton)
                    ' Disabled buttons keep their designer style; only enabled ones get the flat
                    ' look and pale background.
                    If c.Enabled Then
                        btn.FlatStyle = FlatStyle.Flat
                        btn.FlatAppearance.BorderSize = 0
                        btn.BackColor = Color.FromArgb(241, 241, 228)
                    End If
                End If
            End If
        Next
    End Sub

End Class
