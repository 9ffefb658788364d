' Configures the main menu for the logged-in user, checks business targets, and opens the feature
' screens. setMenu looks up the user's role permissions by user ID and greys out and disables
' every RoundButton whose control name matches a menu whose best USE_FLG is 0. chkAlert uses a
' hidden お知らせ一覧 form to compute up to four indicators and reports each one that exceeds its upper
' threshold in a single message. The menu button handlers create the target screen and open it
' modally when _DispMode is 0, or modelessly otherwise. Logout writes an operation log and then
' ends the application through the Disposed handler, and the title-bar buttons and labels handle
' window state and mouse input.
Imports log4net
Imports System.ComponentModel
Imports System.Text.RegularExpressions
Partial Public Class frmMenu
    Inherits Form

#Region "画面変数"

#End Region

#Region "コントロール定義"
    'コントロール定義

#End Region

#Region "ボタン活性制御"
    '''<summary>
    '''メニューボタン活性制御
    '''</summary>
    Private Sub setMenu()
        ' The logger is named after the running method through reflection, so entries written here
        ' and in the catch block are labelled setMenu.
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Try

            'ボタン表示開始----------------------------------------------------------------------------
            'メニューボタン使用制御（メニューID=M_MENU.MENU_ID)
            '使用しない機能のボタンを非表示

            '取得するデータは画面に表示するデータ
            Dim strSQL As New System.Text.StringBuilder
            ' The query selects role rows for the user's role, joins them to the authority rows on
            ' KENGEN_ID, and numbers each MENU_MEI's rows by USE_FLG in descending order. Keeping
            ' USE_NUM = 1 leaves one row per menu holding its highest flag. For example, a menu
            ' reached through two authorities with flags 1 and 0 comes back as 1, so only menus
            ' that are 0 on every row are disabled. The GROUP BY removes repeated (menu, flag)
            ' pairs before the rows are numbered.
            strSQL.Append("SELECT d.MENU_MEI, d.USE_FLG ")
            strSQL.Append("FROM ")
            strSQL.Append("(SELECT b.MENU_MEI, a.USE_FLG, ROW_NUMBER() OVER (PARTITION BY B.MENU_MEI ORDER BY A.USE_FLG DESC) AS USE_NUM ")
            strSQL.Append(" FROM M_ROLE a, M_KENGEN b ")
            strSQL.Append(" WHERE a.ROLE_ID = (SELECT c.ROLE_ID FROM M_USER c WHERE c.USER_ID = @USER_ID) ")
            strSQL.Append(" AND a.KENGEN_ID = b.KENGEN_ID")
            strSQL.Append(" GROUP BY b.MENU_MEI, a.USE_FLG")
            strSQL.Append(" ) d ")
            strSQL.Append(" WHERE d.USE_NUM = 1")
            '使用するデータでDataTable作成
            Dim DT As DataTable
            'SQLパラメーターの設定
            Dim SqlParam As DataTable = CommonMdl.CreateParamDataTable
            ' The user ID is bound as a VarChar parameter and is not joined into the SQL text. If
            ' no M_USER row matches, the scalar subquery yields NULL, the query returns no rows,
            ' and no button is changed.
            CommonMdl.AddParamDataTable(SqlParam, "@USER_ID", SqlDbType.VarChar, CommonMdl.sLoginInfo.LoginUserID)
            DT = CommonMdl.GetDataTable(strSQL.ToString, SqlParam)
            ' Logs the contents of mdlCommandTextWithParameters at Info level after the query has
            ' run.
            logger.Info(mdlCommandTextWithParameters)
            'ボタン操作
            For i As Integer = 0 To DT.Rows.Count - 1
                ' USE_FLG is converted implicitly to Integer. A NULL value cannot be converted, so
                ' it raises an exception that the catch block below handles.
                Dim nUseFlg As Integer = DT.Rows(i)("USE_FLG")
                ' Only a flag of exactly 0 changes a button. Any other value leaves the button as
                ' the designer set it, because this method never re-enables anything.
                If nUseFlg.Equals(0) Then
                    'コントロール分ループ
                    Dim Ctrls As Control() = com.GetAllControls(Me)
                    Dim j As Integer = 0
                    Do Until j = Ctrls.Length
                        Dim tCtrl As Control = Ctrls(j)
                        'コントロール名称同士の比較
                        If tCtrl.Name.Equals(DT.Rows(i)("MENU_MEI")) Then
                            ' DirectCast requires the matched control to be a RoundButton. If the
                            ' name belongs to another control type, an exception jumps to the
                            ' catch block, and the menu rows after it are not processed.
                            Dim btnctrl As RoundButton = DirectCast(tCtrl, RoundButton)
                            btnctrl.FlatStyle = FlatStyle.Flat
                            btnctrl.FlatAppearance.BorderSize = 0
                            ' Flat style, no border and a light grey back colour make the disabled
                            ' button look different from the active ones, in addition to Enabled =
                            ' False.
                            btnctrl.BackColor = Color.FromArgb(220, 220, 220)
                            btnctrl.Enabled = False
                        End If
                        j += 1
                    Loop
                End If
            Next
        Catch ex As Exception
            ' The error is shown to the user and the stack trace is logged. Buttons disabled
            ' before the failure stay disabled, and the remaining rows are skipped.
            MessageBox.Show(ex.Message)
            logger.Error(ex.StackTrace)
        End Try
    End Sub
    ''' <summary>
    ''' Each of the four indicators is checked only when its alert flag is 1 and neither its lower
    ''' nor its upper bound is -1. Only the upper bound is compared with the computed value; the
    ''' lower bound is used only as a condition for the check. A getter result of -1 ends the whole
    ''' check with no message, which also drops indicators already added to the list.
    ''' </summary>
    Private Sub chkAlert()
        '現在月の1か月エリアの解約率、営業期間を取得するロジック
        Dim fo As frmOshiraseList = New frmOshiraseList(Me)
        ' The target date box is set to the current date and time, converted to text, before any
        ' getter is called on the form. The form itself is never shown.
        fo.txtTAISHO_DATE.Text = Date.Now
        Dim ret As Int32
        Dim lst As New List(Of String)
        '空室数
        If sCompanyInfo.EmptyCountAlert.CompareTo(1) = 0 AndAlso Not sCompanyInfo.EmptyCountl.CompareTo(-1) = 0 And Not sCompanyInfo.EmptyCounth.CompareTo(-1) = 0 Then
            ret = fo.getEmptyRoom_Count("物件別")
            If ret.CompareTo(-1) = 0 Then Exit Sub
            ' The comparison is strict: with EmptyCounth = 5, a count of 6 adds 空室数 to the list,
            ' while a count of 5 does not.
            If sCompanyInfo.EmptyCounth < ret Then
                lst.Add("空室数")
            End If
        End If
        '解約率
        If sCompanyInfo.CancelRateAlert.CompareTo(1) = 0 AndAlso Not sCompanyInfo.CancelRatel.CompareTo(-1) = 0 And Not sCompanyInfo.CancelRateh.CompareTo(-1) = 0 Then
            ' The two string arguments pass the same per-property, per-month selection used by the
            ' next two getters. The same -1 early exit and strict upper-bound test follow.
            ret = fo.getCancel_Rate("物件別", "月別")
            If ret.CompareTo(-1) = 0 Then Exit Sub
            If sCompanyInfo.CancelRateh < ret Then
                lst.Add("解約率")
            End If
        End If
        '平均空室期間
        If sCompanyInfo.EmptyKikanAlert.CompareTo(1) = 0 AndAlso Not sCompanyInfo.EmptyKikanl.CompareTo(-1) = 0 And Not sCompanyInfo.EmptyKikanh.CompareTo(-1) = 0 Then
            ret = fo.getEmptyRoom_Kikan("物件別", "月別")
            If ret.CompareTo(-1) = 0 Then Exit Sub
            If sCompanyInfo.EmptyKikanh < ret Then
                lst.Add("平均空室期間")
            End If
        End If
        '未回収家賃
        If sCompanyInfo.YachinMikaishuAlert.CompareTo(1) = 0 AndAlso Not sCompanyInfo.YachinMikaishul.CompareTo(-1) = 0 And Not sCompanyInfo.YachinMikaishuh.CompareTo(-1) = 0 Then
            ret = fo.getYachin_Mikaishu("物件別", "月別")
            If ret.CompareTo(-1) = 0 Then Exit Sub
            If sCompanyInfo.YachinMikaishuh < ret Then
                lst.Add("未回収家賃")
            End If
        End If
        ' The message is shown only when at least one indicator is over its bound. With 空室数 and
        ' 解約率 collected, they appear on two lines, followed by the fixed text pointing the user to
        ' the お知らせ一覧.
        If lst.Count > 0 Then
            Dim msg As String
            msg = lst(0)
            For i As Integer = 1 To lst.Count - 1
                msg &= vbCrLf & lst(i)
            Next
            MessageBox.Show(msg & vbCrLf & "の目標が未達成です。詳細はお知らせ一覧を参照ください。", "お知らせ一覧", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

#End Region

#Region "メニュー用アクション"
    '''<summary>
    '''物件一覧ボタン クリック
    '''</summary>
    Private Sub btnBukkenList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBukkenList.Click
        ' When _DispMode is 0, ShowDialog blocks the menu until this screen closes. Any other
        ' value opens the screen modelessly, so several screens can be open alongside the menu.
        ' Every menu button handler below follows this same pattern.
        Dim frm As New frmBukkenList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''契約一覧ボタン クリック
    '''</summary>
    Private Sub btnKeiyakuList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeiyakuList.Click
        Dim frm As New frmKeiyakuList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''契約更新一覧ボタン クリック
    '''</summary>
    Private Sub btnKeiyaku_Koshin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeiyaku_Koshin.Click
        ' This screen receives -1 as its second constructor argument, where most list screens here
        ' receive 1.
        Dim frm As New frmKeiyakuKoshin(Me, -1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''Disposed
    '''</summary>
    Private Sub frmMenu_New_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Disposing the menu ends the whole application. The logout button also calls this handler
        ' directly to quit.
        Application.Exit()
    End Sub
    '''<summary>
    '''請求書作成クリック
    '''</summary>
    Private Sub btnSeikyushoMake_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSeikyushoMake.Click
        ' This screen and several others below are created without a reference to the menu form.
        Dim frm As New frmSeikyushoMake
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''請求CSV作成クリック
    '''</summary>
    Private Sub btnCsvMake_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCsvMake.Click
        Dim frm As New frmCsvMake
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''契約者請求一覧クリック
    '''</summary>
    Private Sub btnKeiyakushaSeikyuList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeiyakushaSeikyuList.Click
        Dim frm As New frmKeiyakushaSeikyuList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''請求一覧クリック
    '''</summary>
    Private Sub btnSeikyuList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSeikyuList.Click
        Dim frm As New frmSeikyuList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''入金登録（契約）クリック
    '''</summary>
    Private Sub btnKeiyakuNyukin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKeiyakuNyukin.Click
        Dim frm As New frmKeiyakuNyukin()
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If

    End Sub
    '''<summary>
    '''入金登録（口座）クリック
    '''</summary>
    Private Sub btnKozaNyukin_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKozaNyukin.Click
        Dim frm As New frmKozaNyukin()
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''入金一覧（家主）クリック
    '''</summary>
    Private Sub btnYanushiNyukinList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYanushiNyukinList.Click
        Dim frm As New frmYanushiNyukinList()
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''入金状況（請求）クリック
    '''</summary>
    Private Sub btnNyukinJokyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNyukinJokyo.Click
        Dim frm As New frmNyukinJokyo(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''入金突合クリック
    '''</summary>
    Private Sub btnNyukinMaching_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNyukinMaching.Click
        Dim frm As New frmImpNyukin
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''未入金一覧クリック
    '''</summary>
    Private Sub btnMinyuikinList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMinyuikinList.Click
        Dim frm As New frmMinyuikinList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''預かり金一覧クリック
    '''</summary>
    Private Sub btnAzukariList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAzukariList.Click
        Dim frm As New frmAzukariList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''家主控除一覧クリック
    '''</summary>
    Private Sub btnYanushiKozyoList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYanushiKozyoList.Click
        Dim frm As New frmYanushiKozyoList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''自社支払い一覧クリック
    '''</summary>
    Private Sub btnJishashiharaiList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnJishashiharaiList.Click
        Dim frm As New frmJishashiharaiList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''送金出力クリック
    '''</summary>
    Private Sub btnSokinShuturyoku_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSokinShuturyoku.Click
        Dim frm As New frmSokinShuturyoku()
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''家主精算クリック
    '''</summary>
    Private Sub btnYanushiSeikyu_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYanushiSeikyu.Click
        Dim frm As New frmYanushiSeikyu(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''固定項目一括登録クリック
    '''</summary>
    Private Sub btnKoteiKoujo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKoteiKoujo.Click
        Dim frm As New frmKoteiKoujoList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''問い合わせ一覧クリック
    '''</summary>
    Private Sub btnToiawaseList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnToiawaseList.Click
        ' The variable has the same name as its form type, but the handler behaves like the
        ' others: create the screen, then show it according to _DispMode.
        Dim frmToiawaseList As frmToiawaseList
        frmToiawaseList = New frmToiawaseList(Me, 1)
        If _DispMode = 0 Then
            frmToiawaseList.ShowDialog()
        Else
            frmToiawaseList.Show()
        End If

    End Sub
    '''<summary>
    '''お知らせ一覧クリック
    '''</summary>
    Private Sub btnOshiraseList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOshiraseList.Click
        Dim frm As New frmOshiraseList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If

    End Sub
    '''<summary>
    '''入金送金一覧クリック
    '''</summary>
    Private Sub btnNyukinSokinList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNyukinSokinList.Click
        Dim frm As New frmNyukinSokinList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''物件送金一覧クリック
    '''</summary>
    Private Sub btnBukkenSokinList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBukkenSokinList.Click
        Dim frm As New frmBukkenSokinList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub

    ''' <summary>
    ''' This handler has no summary comment but opens its screen with the same _DispMode rule as the
    ''' other handlers.
    ''' </summary>
    Private Sub btnBukkenNenkanSokinList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnBukkenNenkanSokinList.Click
        Dim frm As New frmBukkenNenkanSokinList(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''送金明細
    '''</summary>
    Private Sub btnSokinMeisai_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSokinMeisai.Click
        Dim frm As New frmSokinMeisai(Me, 1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''家主一覧クリック
    '''</summary>
    Private Sub btnYanushiList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnYanushiList.Click
        ' The list screens for landlords, management companies, contractors and users receive
        ' extra -1 and False arguments beyond the owner and 1.
        Dim frm As New frmYanushiList(Me, 1, -1, -1, False)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''管理委託会社一覧クリック
    '''</summary>
    Private Sub btnKYSList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKYSList.Click
        Dim frm As New frmKYSList(Me, 1, -1, -1, False)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''業者一覧クリック
    '''</summary>
    Private Sub btnGyousha_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnGyousha.Click
        Dim frm As New frmGyousha(Me, 1, -1, -1, False)

        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''保証業者一覧クリック
    '''</summary>
    Private Sub btnHoshoGYS_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnHoshoGYS.Click
        Dim frm As New frmHoshoGYS(Me, -1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''宛先一覧クリック
    '''</summary>
    Private Sub btnAtena_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnAtena.Click
        Dim frm As New frmAtena(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''ユーザー一覧クリック
    '''</summary>
    Private Sub btnUser_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnUser.Click
        Dim frm As New frmUser(Me, 1, -1, -1)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''メニューマスター一覧クリック
    '''</summary>
    Private Sub btnMenuMenteList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnMenuMenteList.Click
        Dim frm As New frmMenuMenteList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''管理状況一覧クリック
    '''</summary>
    Private Sub btnKanrizyoho_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKanrizyoho.Click
        Dim frm As New frmKanrizyoho(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''入金項目一覧クリック
    '''</summary>
    Private Sub btnNyukinItemList_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnNyukinItemList.Click
        Dim frm As New frmNyukinItemList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''パスワード変更クリック
    '''</summary>
    Private Sub btnPassword_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPassword.Click
        Dim frm As New frmPassword(1, Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
    '''<summary>
    '''仮収納一覧クリック
    '''</summary>
    Private Sub btnKazyo_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnKazyo.Click
        Dim frm As New frmKazyoList(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub

    Private Sub btnSokinFileMake_Click(sender As Object, e As EventArgs) Handles btnSokinFileMake.Click
        Dim frm As New frmSokinFileMake(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub

    Private Sub btnGuide_Click(sender As Object, e As EventArgs) Handles btnGuide.Click
        Dim msg As New CommonMsg
        Dim w_strItemNm As String = String.Empty
        Dim ManualFolder As String
        ' The manual folder is resolved relative to the parent of the current working directory,
        ' not the executable's folder. For example, a working directory of /opt/app/bin gives
        ' /opt/app/REMSManual_pdf.
        ManualFolder = System.IO.Directory.GetParent(Environment.CurrentDirectory).ToString() & IO.Path.DirectorySeparatorChar & "REMSManual_pdf"
        If Not IO.Directory.Exists(ManualFolder) Then
            w_strItemNm = "マニュアル保存先"
            ' If the folder is missing, message E0123 is shown with the item name and the path
            ' that was checked, and nothing is opened.
            msg.DispMsg("E0123", _strDefaultFormText, w_strItemNm, ManualFolder, "", "", "")
            Exit Sub
        End If
        ' With shell execute, a folder path opens in the operating system's default handler for
        ' folders.
        Dim startInfo As New ProcessStartInfo(ManualFolder) With {.UseShellExecute = True}
        ' Mono's shell execute never reaches its own fallback to the desktop's opener (xdg-open), so
        ' on Linux the opener is started with the folder.
        If Environment.OSVersion.Platform = PlatformID.Unix Then startInfo = New ProcessStartInfo("xdg-open", """" & ManualFolder & """") With {.UseShellExecute = False}
        ' The started process is not waited on, so the menu stays usable while the folder is open.
        Dim o_myProcess = Process.Start(startInfo)
    End Sub
#End Region

#Region "画面終了/変更ボタンアクション"
    '''<summary>
    '''ログアウト ボタン クリック時
    '''</summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        ' The operation log is written before logging out. If writing it fails, the error is
        ' logged and the method returns, so the application keeps running.
        Dim msg As New CommonMsg
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        '==================================================
        '操作ログ出力
        '==================================================
        If Not FuncOperationLog(CreateOperationLog(OPERATION_TYPE.LOGOUT, "ログアウト", "ログアウト成功")) Then
            ' The error text is built from message E0001 with 操作ログ as the item name.
            logger.Error(msg.GetMsg("E0001", "操作ログ", "", "", "", ""))
            Exit Sub
        End If

        '==================================================
        'ログアウト処理
        '==================================================
        frmMenu_New_Disposed(sender, e)

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Clicking from the normal or minimized state maximizes the window, and clicking from the
        ' maximized state restores it.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.WindowState = FormWindowState.Normal
        Else
            Me.WindowState = FormWindowState.Maximized
        End If
    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Toggles between minimized and normal. From the maximized state, it minimizes.
        If Me.WindowState = FormWindowState.Minimized Then
            Me.WindowState = FormWindowState.Normal
        Else
            Me.WindowState = FormWindowState.Minimized
        End If
    End Sub

    ''' <summary>
    ''' These three labels pass their MouseDown and MouseMove events to the form-level
    ''' Form1_MouseDown and Form1_MouseMove handlers. As a result, pressing and moving the mouse
    ''' over a label has the same effect as doing so over the form.
    ''' </summary>
    Private Sub RoundLabel22_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel22.MouseDown
        Call Form1_MouseDown(sender, e)
    End Sub

    Private Sub RoundLabel22_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel22.MouseMove
        Call Form1_MouseMove(sender, e)

    End Sub

    Private Sub RoundLabel23_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel23.MouseDown
        Call Form1_MouseDown(sender, e)

    End Sub

    Private Sub RoundLabel23_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel23.MouseMove
        Call Form1_MouseMove(sender, e)
    End Sub


    Private Sub RoundLabel21_MouseDown(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel21.MouseDown
        Call Form1_MouseDown(sender, e)

    End Sub

    Private Sub RoundLabel21_MouseMove(sender As Object, e As System.Windows.Forms.MouseEventArgs) Handles RoundLabel21.MouseMove
        Call Form1_MouseMove(sender, e)
    End Sub

#End Region

    ''' <summary>
    ''' Opens the authentication information screen with the menu as owner, using the same _DispMode
    ''' rule as the other menu buttons.
    ''' </summary>
    Private Sub btnAuthInfo_Click(sender As Object, e As EventArgs) Handles btnAuthInfo.Click
        Dim frm As New frmAuthInfo(Me)
        If _DispMode = 0 Then
            frm.ShowDialog()
        Else
            frm.Show()
        End If
    End Sub
End Class
