' Handles the owner-ID range inputs, button permissions and the search flow of the remittance
' output form. A search click logs the operation start, validates the inputs with ChkSerchExec,
' then runs ChkSokinMake, which reads T_SOKIN_RESULT and T_SOKIN_STATUS and may ask to run
' MakeSokin before GetOwner loads owners. Each owner lookup button disables this form and opens
' frmYanushiList unless ShowOwnerKensaku, backed by _ShowOwnerKensaku, is already True.
' ChangeExecuteMode sets the company's remittance processing flag through a command supplied by
' the caller.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Text
Imports log4net
Imports Microsoft.VisualBasic.FileIO
Imports Common

Partial Public Class frmSokinShuturyoku
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 送金処理状態更新
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="shorichu"></param>
    ''' <param name="createdate"></param>
    ''' <returns></returns>
    Private Function ChangeExecuteMode(ByVal command As SqlClient.SqlCommand, ByVal shorichu As Short,
                                           ByVal createdate As Date, ByVal timeoutstr As String) As Boolean
        'ロガー設定
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        ' Sets SOKIN_PROCESSING_FLG to shorichu for one M_COMPANY row and stamps the update user
        ' and time. It returns True only when ExecSqlCommand succeeds. A failed execution or any
        ' exception returns False, and exceptions log only their stack trace.
        Try
            Dim sbSql As New StringBuilder
            sbSql.Append("UPDATE M_COMPANY SET ")
            sbSql.Append("SOKIN_PROCESSING_FLG = @SHORICHU")
            sbSql.Append(",UPDATEID = @UPDATEID")
            sbSql.Append(",UPDATETIME = @UPDATETIME")
            sbSql.Append(" WHERE COMPANY_ID = @COMPANY_ID ")

            'DB登録用パラメーター設定
            Dim dtParam As DataTable = CreateParamDataTable()
            AddParamDataTable(dtParam, "@SHORICHU", SqlDbType.SmallInt, shorichu)
            ' The company ID is read as text from the app settings key "Company_id" and sent as
            ' SmallInt, so the setting must hold a number in that range.
            AddParamDataTable(dtParam, "@COMPANY_ID", SqlDbType.SmallInt, System.Configuration.ConfigurationManager.AppSettings.Get("Company_id"))
            AddParamDataTable(dtParam, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(dtParam, "@UPDATETIME", SqlDbType.DateTime2, createdate)

            ' The parameterised command text is logged whether execution fails or succeeds, so
            ' both outcomes leave the executed SQL in the log.
            If ExecSqlCommand(command, sbSql.ToString, dtParam, timeoutstr) = False Then
                'SQL実行ログ出力
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If

            'SQL実行ログ出力
            log.Info(mdlCommandTextWithParameters)

            Return True
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' If the user lacks the SOKIN_SHUTURYOKU_02 permission, every control whose name contains
    ''' "btn" is disabled.
    ''' </summary>
    Private Sub SosaKengen()
        Dim cm As New Common
        If cm.isSosakengen(sLoginInfo.LoginUserID, "SOKIN_SHUTURYOKU_02") = False Then
            Dim controls As Control() = cm.GetAllControls(Me)
            For Each ctl As Control In controls
                If ctl.Name.Contains("btn") Then
                    ctl.Enabled = False
                End If
            Next
        End If
        ' Re-enabled unconditionally because the loop above also disables it (its name contains
        ' "btn"), so the user can always close the form.
        btnEnd.Enabled = True
    End Sub

    Private Sub txtOWNER_ID_FROM_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txtOWNER_ID_FROM.KeyPress
        '数値のみ入力可能
        NumericText_KeyPress(sender, e)
    End Sub

    Private Sub txtOWNER_ID_TO_KeyPress(sender As Object, e As KeyPressEventArgs) _
    Handles txtOWNER_ID_TO.KeyPress
        '数値のみ入力可能
        NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' Both owner-ID boxes share this handler, which passes the key event to
    ''' Common.NumericText_KeyPress.
    ''' </summary>
    Private Sub NumericText_KeyPress(sender As Object, e As KeyPressEventArgs)
        Dim cm As New Common
        cm.NumericText_KeyPress(sender, e)
    End Sub

    ''' <summary>
    ''' A blank box clears the name label and passes validation. Otherwise the owner name is looked
    ''' up. An unknown ID shows E0100 with the entered ID, selects the text and sets e.Cancel, which
    ''' keeps focus in the box until it is corrected or cleared.
    ''' </summary>
    Private Sub txtOWNER_ID_FROM_Validating(sender As Object, e As CancelEventArgs) _
    Handles txtOWNER_ID_FROM.Validating
        '家主名称を表示
        If String.IsNullOrWhiteSpace(Me.txtOWNER_ID_FROM.Text) Then
            Me.lblOWNER_MEI_FROM.Text = ""
            Exit Sub
        End If

        Dim objCommonMsg As New CommonMsg
        Dim objCommonCtl As New CommonControl

        Dim strOWNER_MEI As String = ""
        strOWNER_MEI = objCommonCtl.GetOwnerMei(CInt(Me.txtOWNER_ID_FROM.Text), 0)
        If String.IsNullOrWhiteSpace(strOWNER_MEI) Then
            objCommonMsg.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID_FROM.Text, "家主マスタ", "", "", "")
            Me.txtOWNER_ID_FROM.SelectAll()
            e.Cancel = True
        Else
            Me.lblOWNER_MEI_FROM.Text = strOWNER_MEI
        End If
    End Sub

    ''' <summary>
    ''' Same check as the From box, but applied to the To box and its label.
    ''' </summary>
    Private Sub txtOWNER_ID_TO_Validating(sender As Object, e As CancelEventArgs) _
        Handles txtOWNER_ID_TO.Validating
        '家主名称を表示
        If String.IsNullOrWhiteSpace(Me.txtOWNER_ID_TO.Text) Then
            Me.lblOWNER_MEI_TO.Text = ""
            Exit Sub
        End If

        Dim objCommonMsg As New CommonMsg
        Dim objCommonCtl As New CommonControl

        Dim strOWNER_MEI As String = ""
        strOWNER_MEI = objCommonCtl.GetOwnerMei(CInt(Me.txtOWNER_ID_TO.Text), 0)
        If String.IsNullOrWhiteSpace(strOWNER_MEI) Then
            objCommonMsg.DispMsg("E0100", _strDefaultFormText, txtOWNER_ID_TO.Text, "家主マスタ", "", "", "")
            Me.txtOWNER_ID_TO.SelectAll()
            e.Cancel = True
        Else
            Me.lblOWNER_MEI_TO.Text = strOWNER_MEI
        End If
    End Sub

    ''' <summary>
    ''' The third constructor argument is 1 here and 2 for the To button, and that is the only
    ''' difference between the two handlers. The form is disabled whether or not a new list window
    ''' is opened.
    ''' </summary>
    Private Sub btnOwnerFrom_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOwnerFrom.Click
        If ShowOwnerKensaku = False Then
            Dim rf As New frmYanushiList(Me, 0, 1, -1, False)
            rf.Owner = Me
            rf.Show()
            rf.Activate()
        End If
        Me.Enabled = False
    End Sub

    Private Sub btnOwnerTo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOwnerTo.Click

        If ShowOwnerKensaku = False Then
            Dim rf As New frmYanushiList(Me, 0, 2, -1, False)
            rf.Owner = Me
            rf.Show()
            rf.Activate()
        End If

        Me.Enabled = False
    End Sub

    ''' <summary>
    ''' When True, both owner buttons skip creating a new frmYanushiList but still disable this
    ''' form.
    ''' </summary>
    Property ShowOwnerKensaku As Boolean
        Get
            Return _ShowOwnerKensaku
        End Get
        Set(ByVal value As Boolean)
            _ShowOwnerKensaku = value
        End Set
    End Property

    ''' <summary>
    ''' 検索ボタンクリックイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Public Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        '検索ボタン押下
        blnSearch = True

        '操作ログカスタマイズ情報をログ出力
        CreateCustomLog(Me._strDefaultFormText)

        '操作ログ出力,失敗の場合、処理中止する()
        If FuncOperationLog(CreateOperationLog(OperationMode.START, _strDefaultFormText, "検索処理開始")) = False Then
            ' Searching stops if the start-of-operation log cannot be written. blnSearch has
            ' already been set to True by this point.
            Return
        End If

        '画面入力チェック
        If Not ChkSerchExec() Then
            Return
        End If

        '送金対象データの存在チェック
        If ChkSokinMake() = False Then
            Return
        End If

        '家主リスト取得
        GetOwner()

    End Sub

    ''' <summary>
    ''' Checks run in a fixed order. The first failure shows its message, moves focus to the
    ''' offending field and returns False. Both month fields are required, From must not be after
    ''' To, and the owner range is compared only when both IDs are filled.
    ''' </summary>
    Private Function ChkSerchExec()
        Dim cm As New CommonControl
        Dim objCommonMsg As New CommonMsg

        '検索条件チェック
        If String.IsNullOrWhiteSpace(txtSHORI_NENGETSU_FROM.Text) = True Then
            objCommonMsg.DispMsg("E0002", Me.Text, "処理年月FROM")
            txtSHORI_NENGETSU_FROM.Focus()
            Return False
        ElseIf String.IsNullOrWhiteSpace(txtSHORI_NENGETSU_TO.Text) = True Then
            objCommonMsg.DispMsg("E0002", Me.Text, "処理年月TO")
            txtSHORI_NENGETSU_TO.Focus()
            Return False
        ElseIf (Format(txtSHORI_NENGETSU_FROM.Value, "yyyy/MM") > Format(txtSHORI_NENGETSU_TO.Value, "yyyy/MM")) Then
            objCommonMsg.DispMsg("E0101", _strDefaultFormText, "処理年月TO")
            txtSHORI_NENGETSU_TO.Focus()
            Return False
        ElseIf Not String.IsNullOrWhiteSpace(txtOWNER_ID_FROM.Text) And Not String.IsNullOrWhiteSpace(txtOWNER_ID_TO.Text) Then
            If Integer.Parse(txtOWNER_ID_FROM.Text) > Integer.Parse(txtOWNER_ID_TO.Text) Then
                objCommonMsg.DispMsg("E0101", _strDefaultFormText, "家主ID")
                txtOWNER_ID_FROM.Focus()
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Returns True at once if remittance results already exist. If GetSokinResult returns Nothing,
    ''' meaning no results, it checks earlier unconfirmed statuses. When none exist, it asks Q0110
    ''' and, on Yes, runs MakeSokin for the To month with zero owner, property and room IDs. A
    ''' "False" from GetSokinResult (query error) stops the search.
    ''' </summary>
    Private Function ChkSokinMake()
        Dim objCommonMsg As New CommonMsg
        Dim OBJ_GetSokinResult As Object
        Dim OBJ_GetSokinStatus As Object

        OBJ_GetSokinResult = GetSokinResult()
        ' OBJ_GetSokinResult is Object, so these comparisons are late-bound. Nothing does not
        ' equal "True" and falls through to the Nothing branch.
        If OBJ_GetSokinResult = "True" Then
            Return True
        ElseIf OBJ_GetSokinResult = Nothing Then
            OBJ_GetSokinStatus = GetSokinStatus()
        Else
            Return False
        End If

        If OBJ_GetSokinStatus = "True" Then
            If objCommonMsg.DispMsg("Q0110", _strDefaultFormText, txtSHORI_NENGETSU_TO.Text, "", "", "", "") = MsgBoxResult.Yes Then
                If MakeSokin(txtSHORI_NENGETSU_TO.Text, 0, 0, 0) = False Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
    ''' <summary>
    ''' Same decision flow as ChkSokinMake, but MakeSokin gets the scheduled date, owner, property
    ''' and room of the grid's current row, so dgvKeiyakuSokin must have a current row.
    ''' </summary>
    Private Function ChkSokinMakeBtn()
        Dim objCommonMsg As New CommonMsg
        Dim OBJ_GetSokinResult As Object
        Dim OBJ_GetSokinStatus As Object

        OBJ_GetSokinResult = GetSokinResult()
        If OBJ_GetSokinResult = "True" Then
            Return True
        ElseIf OBJ_GetSokinResult = Nothing Then
            OBJ_GetSokinStatus = GetSokinStatus()
        Else
            Return False
        End If

        If OBJ_GetSokinStatus = "True" Then

            If objCommonMsg.DispMsg("Q0110", _strDefaultFormText, txtSHORI_NENGETSU_TO.Text, "", "", "", "") = MsgBoxResult.Yes Then
                If MakeSokin(dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colSOKIN_YOTEI_DATE").Value, dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colOWNER_ID_KY").Value, dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colBUKKEN_ID_KY").Value, dgvKeiyakuSokin.Rows(dgvKeiyakuSokin.CurrentRow.Index).Cells("colROOM_ID_KY").Value) = False Then
                    Return False
                Else
                    Return True
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Returns one of three values: "True" when any result row has a target date on or after the
    ''' end of the To month, Nothing when none do, and "False" when an exception occurs.
    ''' </summary>
    Private Function GetSokinResult() As Object
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sbSql As New StringBuilder

        Try
            sbSql.Append("SELECT * FROM T_SOKIN_RESULT ")
            sbSql.Append("WHERE SOKIN_TAISHO_DATE >= @SOKIN_TAISHO_DATE ")

            'DBパラメータ設定
            Dim dtParam As DataTable = CreateParamDataTable()
            ' The To value is truncated to the 1st, moved one month ahead, then back one day,
            ' giving the last day of the To month. A February value in a leap year yields the
            ' 29th.
            Call AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.Date, Date.Parse(Format(txtSHORI_NENGETSU_TO.Value, "yyyy/MM/01")).AddMonths(+1).AddDays(-1))
            Dim dtResult As DataTable = GetDataTable(sbSql.ToString, dtParam)

            'SQL実行ログ出力
            log.Info(mdlCommandTextWithParameters)

            If dtResult.Rows.Count > 0 Then
                Return "True"
            Else

                Return Nothing
            End If
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return "False"
        End Try


    End Function
    ''' <summary>
    ''' Looks for status rows still at SOKIN_STATUS 0 in months before the To month. If any exist,
    ''' it shows E0002 naming the To month, focuses that field and returns "False". If none exist,
    ''' it returns "True". An exception also returns "False", but without a message.
    ''' </summary>
    Private Function GetSokinStatus() As String
        Dim log As ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim sbSql As New StringBuilder
        Dim dtParam As DataTable
        Dim objCommonMsg As New CommonMsg

        Try
            sbSql.Append("SELECT * FROM T_SOKIN_STATUS ")
            ' The database date is formatted as yyyy/MM and compared as a string with the To box
            ' text, so this works only while that text uses the same yyyy/MM layout.
            sbSql.Append("WHERE FORMAT(SOKIN_TAISHO_DATE,'yyyy/MM') < @SOKIN_TAISHO_DATE ")
            sbSql.Append("AND SOKIN_STATUS = 0 ")

            'DBパラメータ設定
            dtParam = CreateParamDataTable()
            Call AddParamDataTable(dtParam, "@SOKIN_TAISHO_DATE", SqlDbType.VarChar, txtSHORI_NENGETSU_TO.Text)
            Dim dtResult As DataTable = GetDataTable(sbSql.ToString, dtParam)

            'SQL実行ログ出力
            log.Info(mdlCommandTextWithParameters)

            If dtResult.Rows.Count > 0 Then
                objCommonMsg.DispMsg("E0002", _strDefaultFormText, txtSHORI_NENGETSU_TO.Text & "の未確定データがあります。" & txtSHORI_NENGETSU_TO.Text & "以前の年月", "", "", "", "")
                txtSHORI_NENGETSU_TO.Focus()
                Return "False"
            Else
                Return "True"
            End If
        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return "False"
        End Try
    End Function

End Class
