''' <summary>
''' Loads every row of the M_MESSAGE table into two lists filled side by side, one of message
''' records and one of their codes, and then serves messages by code. DispMsg finds a code's
''' position in the code list and reads the record at the same position. It fills the record's
''' placeholders through ReplaceString and shows the text in a message box whose icon, buttons and
''' default button come from the record's code strings. GetMsg does the same lookup and substitution
''' but only returns the text. InitMsg must run first, since a code that was never loaded is treated
''' as unknown.
''' </summary>
Public Class CommonMsg

    ' メッセージ情報格納クラス
    Public Class MsgList
        ''' <summary>
        ''' All five fields hold table columns as text, and a DBNull column becomes an empty string;
        ''' level, button kind and default button are small code strings that DispMsg maps to
        ''' MessageBox settings.
        ''' </summary>
        Public MsgCD As String
        Public MsgLevel As String
        Public BtnSyurui As String
        Public BtnDefault As String
        Public MsgString As String
    End Class

    ' メッセージ初期化処理 
    Public Function InitMsg() As Boolean

        Dim Sql As New System.Text.StringBuilder()
        Dim dt As DataTable
        Dim dr As DataRow

        Dim msg As MsgList

        Sql.Append("SELECT * FROM M_MESSAGE ")

        dt = GetDataTable(Sql.ToString)

        ' Nothing from the query is the only failure reported and leaves the lists untouched; an
        ' empty table still returns True and adds no message.
        If dt Is Nothing Then
            Return False
        End If

        For Each dr In dt.Rows
            msg = New MsgList()
            msg.MsgCD = dr("MESSAGE_CD").ToString()
            msg.MsgLevel = dr("MESSAGE_LEVEL").ToString()
            msg.BtnSyurui = dr("BUTTON_SYURUI").ToString()
            msg.BtnDefault = dr("BUTTON_SENTAKU").ToString()
            msg.MsgString = dr("MESSAGE").ToString()
            ' Both lists get one entry per row in the same order, so a position in ArrMsgCD points
            ' at the matching record in ArrMsgList; calling InitMsg again appends a second copy,
            ' and IndexOf then finds the first one.
            ArrMsgList.Add(msg)
            ArrMsgCD.Add(dr("MESSAGE_CD").ToString())
        Next
        Return True

    End Function

    '========================================================================
    ' メッセージの表示
    '========================================================================
    ' Under Mono, ShowDialog disables every other open form and enables it again as the box
    ' closes, which raises EnabledChanged (Windows leaves Enabled alone). The lists that search
    ' again on EnabledChanged then ask for their "no data" message again from inside the closing
    ' box, without end. A message asked for while another is still open is therefore not shown.
    <ThreadStatic> Private Shared _blnShowing As Boolean

    ''' <summary>
    ''' Returns the box's DialogResult as an Integer; gmnid becomes the caption, and msgstr1 to
    ''' msgstr5 fill %1 to %5 in the stored text.
    ''' </summary>
    Public Function DispMsg(msgcd As String, gmnid As String,
                        Optional msgstr1 As String = "",
                        Optional msgstr2 As String = "",
                        Optional msgstr3 As String = "",
                        Optional msgstr4 As String = "",
                        Optional msgstr5 As String = "") As Integer

        Dim MsgLvl As String    ' メッセージレベル
        Dim BtnSyu As String    ' ボタン種類
        Dim BtnDef As String    ' 既定のボタン
        Dim ret As Integer      ' 戻り値
        Dim mstr As String = ""      ' メッセージ

        Const C_MSG_LVL_ERR = "1"         ' メッセージレベル：エラー
        Const C_MSG_LVL_CHECK = "2"       ' メッセージレベル：確認
        Const C_MSG_LVL_WARN = "3"        ' メッセージレベル：警告
        Const C_MSG_LVL_INFO = "4"        ' メッセージレベル：情報

        Const C_BTN_DEF_1ST = "0"         ' ボタン（既定：１つめ）
        Const C_BTN_DEF_2ND = "1"         ' ボタン（既定：2つめ）
        Const C_BTN_DEF_3RD = "2"         ' ボタン（既定：3つめ）

        Const C_BTN_SYU_OK = "0"                 ' ボタン種類（OK)
        Const C_BTN_SYU_OKCANCEL = "1"           ' ボタン種類（OKCancel）
        Const C_BTN_SYU_ABORTRETRYIGNORE = "2"   ' ボタン種類（AbortRetryIgnore）
        Const C_BTN_SYU_YESNOCANCEL = "3"        ' ボタン種類（YesNoCancel）
        Const C_BTN_SYU_YESNO = "4"              ' ボタン種類（YesNo）
        Const C_BTN_SYU_RETRYCANCEL = "5"        ' ボタン種類（RetryCancel）

        Dim msgIcon As MessageBoxIcon
        Dim btnType As MessageBoxButtons
        Dim msgDefBtn As MessageBoxDefaultButton

        Dim Index As Integer

        ' メッセージ情報取得
        Index = ArrMsgCD.IndexOf(msgcd)

        ' An unknown code shows a fixed system error box instead, and the caller gets that box's
        ' result, OK, which does not signal the failure.
        If Index < 0 Then
            Return MessageBox.Show("メッセージが存在しません",
                                            "SystemError",
                                            MessageBoxButtons.OK,
                                            MessageBoxIcon.Error)
        End If

        ' Index comes from ArrMsgCD but is used in ArrMsgList, which only holds while both lists
        ' are filled in step as InitMsg does.
        MsgLvl = ArrMsgList(Index).MsgLevel 'メッセージレベルの取得
        BtnSyu = ArrMsgList(Index).BtnSyurui   'ボタン種類の取得
        BtnDef = ArrMsgList(Index).BtnDefault  '既定ボタンの取得
        mstr = ArrMsgList(Index).MsgString    'メッセージの取得

        'メッセージの置換文字の置換処理
        mstr = ReplaceString(mstr, msgstr1, msgstr2, msgstr3, msgstr4, msgstr5)

        ' A level other than "1" to "4" leaves msgIcon at its default, MessageBoxIcon.None, so the
        ' box has no icon; the two Selects below likewise fall back to Button1 and OK.
        Select Case MsgLvl
            Case C_MSG_LVL_ERR
                msgIcon = MessageBoxIcon.Error
            Case C_MSG_LVL_CHECK
                msgIcon = MessageBoxIcon.Question
            Case C_MSG_LVL_WARN
                msgIcon = MessageBoxIcon.Warning
            Case C_MSG_LVL_INFO
                msgIcon = MessageBoxIcon.Information
        End Select

        Select Case BtnDef
            Case C_BTN_DEF_1ST
                msgDefBtn = MessageBoxDefaultButton.Button1
            Case C_BTN_DEF_2ND
                msgDefBtn = MessageBoxDefaultButton.Button2
            Case C_BTN_DEF_3RD
                msgDefBtn = MessageBoxDefaultButton.Button3
        End Select

        Select Case BtnSyu
            Case C_BTN_SYU_OK
                btnType = MessageBoxButtons.OK
            Case C_BTN_SYU_OKCANCEL
                btnType = MessageBoxButtons.OKCancel
            Case C_BTN_SYU_ABORTRETRYIGNORE
                btnType = MessageBoxButtons.AbortRetryIgnore
            Case C_BTN_SYU_YESNOCANCEL
                btnType = MessageBoxButtons.YesNoCancel
            Case C_BTN_SYU_YESNO
                btnType = MessageBoxButtons.YesNo
            Case C_BTN_SYU_RETRYCANCEL
                btnType = MessageBoxButtons.RetryCancel
        End Select

        ' The check comes after all lookups, so a suppressed call shows no box and returns
        ' DialogResult.None, 0, which callers must not read as a user choice. The flag is per
        ' thread, so a box open on another thread does not block this one.
        If _blnShowing Then
            Return DialogResult.None
        End If
        _blnShowing = True
        Try
            ret = MessageBox.Show(mstr, gmnid, btnType, msgIcon, msgDefBtn)
        Finally
            ' Reset in Finally so an exception from Show cannot leave every later message on this
            ' thread suppressed.
            _blnShowing = False
        End Try

        Return ret

    End Function

    ''' <summary>画面名を省いた呼出し：表示中の画面のタイトルを見出しにする</summary>
    Public Function DispMsg(msgcd As String) As Integer
        ' When no form of the application is active, the caption is left empty.
        Return DispMsg(msgcd, If(Form.ActiveForm Is Nothing, "", Form.ActiveForm.Text))
    End Function

    '========================================================================
    ' 文字列の中に存在する置き換え文字の置換処理を行う
    '========================================================================
    Private Function ReplaceString(message As String, Optional msgstr1 As String = "",
                                                    Optional msgstr2 As String = "",
                                                    Optional msgstr3 As String = "",
                                                    Optional msgstr4 As String = "",
                                                    Optional msgstr5 As String = "") As String
        Const M_REP1 As String = "%1"
        Const M_REP2 As String = "%2"
        Const M_REP3 As String = "%3"
        Const M_REP4 As String = "%4"
        Const M_REP5 As String = "%5"
        Const M_CRLF As String = "%%"

        ' Placeholders %1 to %5 are replaced first and %% last. Example: "%1件%%完了" with msgstr1
        ' "3" gives "3件", a CRLF, then "完了". Because of this order, "%%1" becomes "%" plus
        ' msgstr1, and a %2 inside msgstr1 is itself replaced by msgstr2 on the next pass.
        message = Replace(message, M_REP1, msgstr1)
        message = Replace(message, M_REP2, msgstr2)
        message = Replace(message, M_REP3, msgstr3)
        message = Replace(message, M_REP4, msgstr4)
        message = Replace(message, M_REP5, msgstr5)
        message = Replace(message, M_CRLF, vbCrLf)

        Return message
    End Function

    '========================================================================
    ' 指定されたメッセージコードのメッセージを取得
    '========================================================================
    Public Function GetMsg(msgcd As String,
                           Optional msgstr1 As String = "",
                           Optional msgstr2 As String = "",
                           Optional msgstr3 As String = "",
                           Optional msgstr4 As String = "",
                           Optional msgstr5 As String = "") As String

        Dim msg As String = ""
        Dim Index As Integer

        ' メッセージ情報取得
        Index = ArrMsgCD.IndexOf(msgcd)

        ' Unlike DispMsg, an unknown code shows nothing and yields an empty string, so callers
        ' cannot tell it from a message whose stored text is empty.
        If Index < 0 Then
            Return msg
        End If

        'メッセージの取得
        msg = ArrMsgList(Index).MsgString

        ' 文字列の置換処理
        msg = ReplaceString(msg, msgstr1, msgstr2, msgstr3, msgstr4, msgstr5)

        Return msg

    End Function

End Class
