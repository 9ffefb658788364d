' Updates or logically deletes the T_JISHA_PAY row whose PAY_ID is in txtPAY_ID, and keeps the
' entry form's amount fields and controls consistent. Writes follow one pattern on a shared
' command and transaction over Con. LockJishashiharai first takes a row lock without waiting and
' compares the row's UPDATETIME with _beforeUpdateTime. Only then does UpdJishashiharai or
' DelJishashiharai write, and DeleteSQL commits only when both its steps succeed. Closing through
' the Disposed handler or the end button re-enables the calling form _frm, and validation handlers
' reformat the amount text.
Partial Public Class frmJishashiharaiEnt
    Inherits System.Windows.Forms.Form

#Region "更新用SQL"

    ''' <summary>
    ''' テーブルロック
    ''' </summary>
    Private Function LockJishashiharai(ByVal command As SqlClient.SqlCommand) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg()

        Try
            Dim cf As New CommonFormat
            ' SQL作成
            Dim sbSql As New System.Text.StringBuilder

            Dim paramList As DataTable = CreateParamDataTable()
            Call AddParamDataTable(paramList, "@PAY_ID", SqlDbType.Int, txtPAY_ID.Text)

            ' 自社支払情報検索SQL 
            sbSql.Append("SELECT UPDATETIME FROM T_JISHA_PAY WITH(UPDLOCK, ROWLOCK, NOWAIT) ")
            sbSql.Append("WHERE PAY_ID = @PAY_ID ")

            ' UPDLOCK with ROWLOCK holds an update lock on this one row until the caller's
            ' transaction ends. NOWAIT makes SQL Server fail at once instead of waiting if another
            ' session holds the row; if that error comes back as an exception, the Catch returns
            ' False.
            Dim dt As DataTable = CommonMdl.GetDataTable(command, sbSql.ToString(), paramList)

            log.Info(mdlCommandTextWithParameters)

            ' 1件返らない場合はエラー
            If dt.Rows.Count <> 1 Then
                ' Zero rows means no row has this PAY_ID; two or more are also refused. Either way
                ' the caller gets False and must not write.
                cm.DispMsg("E0028", _strDefaultFormText, "テーブルロック")
                log.Error(cm.GetMsg("E0028", "テーブルロック"))

                Return False
            End If

            ' 既に更新済みか、チェックする
            If _beforeUpdateTime.Equals(cf.CNGStringDateTime(dt.Rows(0).Item("UPDATETIME"))) = False Then
                ' Both sides are compared as strings, so _beforeUpdateTime must use the same
                ' CNGStringDateTime format. Any difference means the row was written since that
                ' time, so E0015 is shown and nothing is updated.
                cm.DispMsg("E0015", _strDefaultFormText)
                log.Error(cm.GetMsg("E0015"))
                Return False
            End If
        Catch ex As Exception
            cm.DispMsg("E0028", Me.Text, "自社支払情報のロック")
            log.Error(ex.StackTrace)
            Return False
        End Try

        ' True only when exactly one row matched and its time agreed; the lock then stays held for
        ' the caller's following write.
        Return True

    End Function
    ''' <summary>
    ''' 自社支払情報(T_JISHA_PAY)更新SQL 
    ''' </summary>
    Private Function UpdJishashiharai(ByVal command As SqlClient.SqlCommand, ByVal createDate As Date, ByVal strTimeout As String, _seq As Decimal) As Boolean
        ' Rewrites every editable column of the PAY_ID row on the caller's command and
        ' transaction, so it only takes effect if the caller commits.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg()

        Try
            Dim sbSql As New System.Text.StringBuilder
            sbSql.Append("UPDATE T_JISHA_PAY SET ")
            sbSql.Append("PAY_MONTH = @PAY_MONTH")
            sbSql.Append(",PAY_YOTEI_DATE = @PAY_YOTEI_DATE")
            sbSql.Append(",PAY_ITEM = @PAY_ITEM")
            sbSql.Append(",PAY_GAKU = @PAY_GAKU")
            sbSql.Append(",TAX_KBN = @TAX_KBN")
            sbSql.Append(",TAX_RATE = @TAX_RATE")
            sbSql.Append(",TAX_GAKU = @TAX_GAKU")
            sbSql.Append(",SOUSAI_FLG = @SOUSAI_FLG")
            sbSql.Append(",SOSAI_NYUKINITEM = @SOSAI_NYUKINITEM")
            sbSql.Append(",PAY_KBN = @PAY_KBN")
            sbSql.Append(",PAYEE_ID = @PAYEE_ID")
            sbSql.Append(",BUKKEN_ID = @BUKKEN_ID")
            sbSql.Append(",ROOM_ID = @ROOM_ID")
            sbSql.Append(",KEIYAKU_ID = @KEIYAKU_ID")
            sbSql.Append(",KY_SEQ = @KY_SEQ")
            sbSql.Append(",SOKINSAKI_KOUZA_SEQ = @SOKINSAKI_KOUZA_SEQ")
            sbSql.Append(",BIKO = @BIKO")
            sbSql.Append(",SURPLUS_ID = @SURPLUS_ID")
            sbSql.Append(",UPDATEID = @UPDATEID")
            sbSql.Append(",UPDATETIME = @UPDATETIME")
            sbSql.Append(" WHERE PAY_ID = @PAY_ID ")

            Dim paramList As DataTable = CreateParamDataTable()
            ' Fills the parameters other than the two dates from createDate and _seq; @PAY_MONTH
            ' and @PAY_YOTEI_DATE are added separately below.
            Call AddParamDataTable_Jishashiharai(paramList, createDate, _seq)

            ' The month is stored as its first day: a picker value on the 17th becomes the 01 of
            ' the same month and year.
            Call AddParamDataTable(paramList, "@PAY_MONTH", SqlDbType.DateTime2, Format(txtPAY_MONTH.Value, "yyyy/MM/01"))
            Call AddParamDataTable(paramList, "@PAY_YOTEI_DATE", SqlDbType.DateTime2, txtPAY_YOTEI_DATE.Text)

            ' On failure the SQL with its parameters is still logged before returning False, and
            ' rollback is left to the caller.
            If CommonMdl.ExecSqlCommand(command, sbSql.ToString(), paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)

                Return False
            End If

            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "自社支払情報の更新")
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True

    End Function


#End Region

    ''' <summary>
    ''' 削除処理
    ''' </summary>
    Private Function DeleteSQL() As Integer
        ' Returns 0 after a commit and 9 for every failure: no connection, lock refused, delete
        ' failed or an exception.
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Try
            Dim cCmn As New Common
            Dim nowDate As DateTime = cCmn.GetDateTime()
            Dim iRet As Boolean
            Dim strTimeOut As String

            ' DBコネクションがnullならDBオープン
            If CommonMdl.ConnectionSet(Nothing) = False Then
                '接続エラーの場合は処理終了
                Return 9
            End If

            strTimeOut = CommonMdl.GetDBCommandTimeOutSet

            Using command As New SqlClient.SqlCommand
                'トランザクション開始
                Dim ts As SqlClient.SqlTransaction
                ' The lock and the delete share this transaction, so the row lock taken by
                ' LockJishashiharai lasts until the commit or rollback below.
                ts = Con.BeginTransaction

                command.Connection = Con
                command.Transaction = ts

                iRet = LockJishashiharai(command)

                If iRet Then
                    '自社支払情報(T_JISHA_PAY)の論理削除
                    iRet = DelJishashiharai(command, nowDate, strTimeOut)
                End If

                ' Rollback on any failed step releases the lock and leaves DFG unchanged.
                If iRet = True Then
                    ts.Commit()
                    ' Returning here still disposes command and runs the Finally, so the
                    ' connection is closed on every path.
                    Return 0
                Else
                    ts.Rollback()
                    Return 9
                End If

            End Using

        Catch ex As Exception
            log.Error(ex.StackTrace)
            Return 9
        Finally
            'DBクローズ
            ConnectionClose()
        End Try

    End Function
    ''' <summary>
    ''' Deletes logically by setting DFG to 1 instead of removing the row; UPDATEID and UPDATETIME
    ''' record the user and createDate, which DeleteSQL takes from Common.GetDateTime.
    ''' </summary>
    Private Function DelJishashiharai(ByVal command As SqlClient.SqlCommand, ByVal createDate As Date, ByVal strTimeout As String) As Boolean
        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cm As New CommonMsg()

        Try
            Dim sbSql As New System.Text.StringBuilder
            sbSql.Append("UPDATE T_JISHA_PAY SET ")
            sbSql.Append("DFG = " & 1)
            sbSql.Append(",UPDATEID = @UPDATEID")
            sbSql.Append(",UPDATETIME = @UPDATETIME")
            sbSql.Append(" WHERE PAY_ID = @PAY_ID ")

            Dim paramList As DataTable = CreateParamDataTable()
            Call AddParamDataTable(paramList, "@PAY_ID", SqlDbType.Int, txtPAY_ID.Text)
            Call AddParamDataTable(paramList, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            Call AddParamDataTable(paramList, "@UPDATETIME", SqlDbType.DateTime2, createDate)

            If CommonMdl.ExecSqlCommand(command, sbSql.ToString(), paramList, strTimeout) = False Then
                log.Info(mdlCommandTextWithParameters)

                Return False
            End If
            log.Info(mdlCommandTextWithParameters)

        Catch ex As Exception
            cm.DispMsg("E0028", _strDefaultFormText, "自社支払情報の削除")
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return True
    End Function

    ''' <summary>
    ''' When the caller is the list form, its lblRow is set to -1 before _frm is enabled again. This
    ''' runs on Disposed and also straight from the end button, where Me.Close can raise Disposed
    ''' and run it once more, so both steps must be safe to repeat.
    ''' </summary>
    Private Sub FrmJishashiharaiEnt_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        If _frm.Name = "frmJishashiharaiList" Then
            _frmJishashiharaiList.lblRow.Text = -1
        End If
        _frm.Enabled = True
        Me.Close()
    End Sub

    ''' <summary>
    ''' Goes through the Disposed handler so the calling form is restored before this form closes.
    ''' </summary>
    Private Sub BtnEnd_Click(sender As Object, e As EventArgs) Handles btnEnd.Click
        FrmJishashiharaiEnt_Disposed(sender, e)
    End Sub

    ''' <summary>
    ''' 金額フォーマット
    ''' </summary>
    Private Sub txtPAY_GAKU_Validated(sender As Object, e As EventArgs) Handles txtPAY_GAKU.Validated

        If Not String.IsNullOrWhiteSpace(txtPAY_GAKU.Text) Then
            Dim payGaku As Decimal
            If Decimal.TryParse(txtPAY_GAKU.Text, payGaku) Then
                ' Decimal.TryParse accepts the thousands separators this adds, so the text can be
                ' validated again. Decimals are rounded away, e.g. 1234567.8 becomes "1,234,568".
                ' Text that is not numeric is cleared, and blank text is left as it is.
                txtPAY_GAKU.Text = Format(payGaku, "#,0")
            Else
                txtPAY_GAKU.Text = ""
            End If
        End If

        ' Runs for every validation, including blank or cleared text, so the tax is always
        ' recalculated from the final amount text.
        Call TaxGakuChanged()

    End Sub

    ''' <summary>
    ''' 消費税額フォーマット
    ''' </summary>
    Private Sub txtTAX_GAKU_Validated(sender As Object, e As EventArgs) Handles txtTAX_GAKU.Validated

        If Not String.IsNullOrWhiteSpace(txtTAX_GAKU.Text) Then
            Dim taxGaku As Decimal
            If Decimal.TryParse(txtTAX_GAKU.Text, taxGaku) Then
                ' Same normalisation as the amount box, rounded to whole units with separators,
                ' but no tax recalculation follows.
                txtTAX_GAKU.Text = Format(taxGaku, "#,0")
            Else
                txtTAX_GAKU.Text = ""
            End If
        End If

    End Sub
    Private Sub cmbSOKINSAKI_KOUZA_SEQ_SelectedValueChanged(sender As Object, e As EventArgs) Handles cmbSOKINSAKI_KOUZA_SEQ.SelectedValueChanged

        ' The account name is cleared only when nothing or a blank value is selected; a real
        ' selection leaves the label unchanged here.
        If cmbSOKINSAKI_KOUZA_SEQ.SelectedValue Is Nothing OrElse String.IsNullOrWhiteSpace(cmbSOKINSAKI_KOUZA_SEQ.SelectedValue.ToString()) Then
            lblSOKINSAKI_KOUZA_MEI.Text = ""
        End If

    End Sub

    Private Sub chkSOUSAI_FLG_CheckedChanged(sender As Object, e As EventArgs) Handles chkSOUSAI_FLG.CheckedChanged

        ' The offset item combo is enabled only when the flag is checked and optKys is selected;
        ' for example, checked with optKys off still disables it.
        If chkSOUSAI_FLG.Checked Then

            If optKys.Checked Then
                cmbSOUSAI_ITEM.Enabled = True
            Else
                cmbSOUSAI_ITEM.Enabled = False
            End If
        Else
            cmbSOUSAI_ITEM.Enabled = False
        End If

    End Sub

End Class
