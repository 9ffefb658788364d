Imports System.Text
Imports System.Text.RegularExpressions
Imports log4net

Partial Public Class Common

#Region "区分"
    ''' <summary>
    ''' 削除フラグ（frmNyukinJokyo の検索条件で使用）
    ''' </summary>
    Public Enum DFG
        ''' <summary>
        ''' Collect takes its value from the CommonMdl undeleted-flag constant, so this search
        ''' condition follows that constant if it changes.
        ''' </summary>
        Collect = CommonMdl.intDfgUnDelete         '0:未削除
    End Enum
#End Region

#Region "相殺後残額情報"
    ''' <summary>
    ''' 相殺後残額情報（SOUSAIZAN, NYUKIN_DATE）。業者相殺で入金額が残ったときに行が追加され、
    ''' 契約入力（frmKeiyakuEnt）が保留分の相殺に使い、処理の後に Reset する。
    ''' インスタンスを跨いで同じ表を使うため Shared。
    ''' </summary>
    Public Shared wSousaiZanInfo As New DataTable

    ''' <summary>
    ''' 相殺後残額情報の取得
    ''' </summary>
    Public Function GetWSousaiZanInfo() As DataTable
        ' Returns the Shared field itself, so rows a caller adds or clears on the returned table
        ' are the same rows every other Common instance sees.
        Return wSousaiZanInfo
    End Function
#End Region

#Region "値変換"
    ''' <summary>
    ''' DBNull, Nothing と空白は 0 に、それ以外は Decimal に変換する（"1,000" のような区切りも可）。
    ''' 数値でない文字は Decimal.Parse の例外になる。
    ''' </summary>
    ''' <param name="pVal">変換前値</param>
    ''' <returns>変換後値</returns>
    Public Function FncConvZeno(ByVal pVal As Object) As Decimal
        ' The checks run in this order so ToString is only called on a non-null value; a
        ' whitespace-only string such as "  " also gives 0.
        If pVal Is Nothing OrElse IsDBNull(pVal) OrElse String.IsNullOrWhiteSpace(pVal.ToString()) Then
            Return 0D
        End If

        ' Decimal.Parse uses the current culture and accepts group separators, so "1,000" gives
        ' 1000; text such as "abc" throws FormatException, which this method leaves to the caller.
        Return Decimal.Parse(pVal.ToString())
    End Function

    ''' <summary>
    ''' DBNull と Nothing は空文字に、それ以外は文字列に変換する
    ''' </summary>
    ''' <param name="pVal">変換前値</param>
    ''' <returns>変換後値</returns>
    Public Function FncConvEmpty(ByVal pVal As Object) As String
        If pVal Is Nothing OrElse IsDBNull(pVal) Then
            Return String.Empty
        End If

        Return pVal.ToString()
    End Function

    ''' <summary>
    ''' 小数桁の制限：小数点以下 intDecPoint 桁を超える分を切り捨てた文字列を返す（例：99.56 → "99.5"）。
    ''' 数値として読めない値はそのまま文字列で返す。
    ''' </summary>
    ''' <param name="pVal">入力値</param>
    ''' <param name="intDecPoint">小数桁数</param>
    Public Function fncFormatDecPoint(ByVal pVal As Object, ByVal intDecPoint As Integer) As String
        ' Nothing and DBNull become "" here, which fails TryParse and so comes back unchanged as
        ' "".
        Dim strVal As String = FncConvEmpty(pVal)
        Dim decVal As Decimal

        If Not Decimal.TryParse(strVal, decVal) Then
            Return strVal
        End If

        ' Worked example with intDecPoint 1: the scale is 10, 99.56 * 10 = 995.6, Truncate gives
        ' 995, and 995 / 10 = 99.5.
        Dim decScale As Decimal = CDec(10 ^ intDecPoint)
        ' Math.Truncate cuts toward zero, so -99.56 with one digit becomes -99.5 rather than
        ' -99.6.
        decVal = Math.Truncate(decVal * decScale) / decScale

        ' With zero or a negative digit count the format has no decimal point; a count of -1 gives
        ' a scale of 0.1, so 123 becomes Truncate(12.3) / 0.1 = 120.
        If intDecPoint <= 0 Then
            Return decVal.ToString("0")
        End If
        ' "#" places drop trailing zeros, so 99.50 with two digits prints "99.5" and 100 prints
        ' "100" with no decimal point.
        Return decVal.ToString("0." & New String("#"c, intDecPoint))
    End Function
#End Region

#Region "コントロール"
    ''' <summary>
    ''' 指定コントロール配下の全コントロールを取得する（子コントロールも再帰的に含む）
    ''' </summary>
    ''' <param name="top">親コントロール</param>
    Public Function GetAllControls(ByVal top As Control) As Control()
        Dim buf As New List(Of Control)

        ' Each control is added before its own descendants, so in the result a parent always comes
        ' before its children; recursion depth equals the nesting depth of the controls.
        For Each ctrl As Control In top.Controls
            buf.Add(ctrl)
            buf.AddRange(GetAllControls(ctrl))
        Next

        Return buf.ToArray()
    End Function
#End Region

#Region "日時・バージョン"
    ''' <summary>
    ''' 現在日時の取得（登録日時・更新日時用）
    ''' </summary>
    Public Function GetDateTime() As DateTime
        ' Local time of the machine running the program.
        Return DateTime.Now
    End Function

    ''' <summary>
    ''' システムバージョン（アセンブリのバージョン）の取得
    ''' </summary>
    Public Function SetSystemVersion() As String
        ' Only reads the version of the assembly that holds this code and returns it as a dotted
        ' string; nothing is stored.
        Return System.Reflection.Assembly.GetExecutingAssembly().GetName().Version.ToString()
    End Function
#End Region

#Region "キー入力制御"
    ''' <summary>
    ''' （共通処理）Textboxのデフォルト制御：Enter による移動はフォームの KeyDown が行うため、
    ''' Enter の文字（ビープ音）を捨てる。複数行入力の TextBox の改行はそのまま通す。
    ''' </summary>
    Public Sub TextBox_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Only the Enter character is filtered; every other key passes through untouched.
        If e.KeyChar = ControlChars.Cr Then
            ' TypeOf is False for Nothing and for senders that are not TextBoxBase, so they also
            ' lose the Enter character; multiline TextBox and RichTextBox keep it so line breaks
            ' can be typed.
            If Not (TypeOf sender Is TextBoxBase AndAlso DirectCast(sender, TextBoxBase).Multiline) Then
                e.Handled = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' （共通処理）Textbox数値のみ入力許可：数値（0～9）、バックスペース
    ''' </summary>
    Public Sub NumericText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Setting Handled to True discards the character; an empty strOther allows only digits and
        ' Backspace.
        e.Handled = Not IsAllowedKey(e.KeyChar, "")
    End Sub

    ''' <summary>
    ''' 数値（0～9）、ハイフン、バックスペースを許可
    ''' </summary>
    Public Sub NumericHyphenText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.Handled = Not IsAllowedKey(e.KeyChar, "-")
    End Sub

    ''' <summary>
    ''' 数値（0～9）、ハイフン、小数点、バックスペースを許可
    ''' </summary>
    Public Sub NumericHyphenDotText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        ' Each key is judged on its own, without looking at the text already entered.
        e.Handled = Not IsAllowedKey(e.KeyChar, "-.")
    End Sub

    ''' <summary>
    ''' 数値（0～9）、小数点、バックスペースを許可
    ''' </summary>
    Public Sub NumericDotText_KeyPress(ByVal sender As Object, ByVal e As KeyPressEventArgs)
        e.Handled = Not IsAllowedKey(e.KeyChar, ".")
    End Sub

    ''' <summary>
    ''' 数値（0～9）、バックスペースと strOther の文字なら True
    ''' </summary>
    Private Function IsAllowedKey(ByVal c As Char, ByVal strOther As String) As Boolean
        ' IndexOf on an empty strOther returns -1 for any character, so no extra keys are allowed
        ' in that case.
        Return (c >= "0"c AndAlso c <= "9"c) OrElse c = ControlChars.Back OrElse strOther.IndexOf(c) >= 0
    End Function
#End Region

#Region "操作権限"
    ''' <summary>
    ''' 操作権限の判定。ユーザのロール（M_USER.ROLE_ID）の M_ROLE 行を M_KENGEN と結合し、
    ''' 機能ID（KENGEN_ID）の USE_FLG を読む（メニューの setMenu と同じ読み方）。
    ''' USE_FLG が 1 つでも 0 以外なら使用可、行があって全て 0 なら使用不可、行が無ければ使用可。
    ''' </summary>
    ''' <param name="userId">ユーザID</param>
    ''' <param name="kinoId">機能ID（例："BUKKEN_ENT_02"）</param>
    Public Function isSosakengen(ByVal userId As String, ByVal kinoId As String) As Boolean
        ' The logger is named after this method, "isSosakengen".
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim strSQL As New StringBuilder
        strSQL.Append("SELECT a.USE_FLG ")
        strSQL.Append(" FROM M_ROLE a, M_KENGEN b ")
        ' If the user has no M_USER row, the subquery yields NULL, no row matches, and the method
        ' returns True at the empty check below.
        strSQL.Append(" WHERE a.ROLE_ID = (SELECT c.ROLE_ID FROM M_USER c WHERE c.USER_ID = @USER_ID) ")
        ' The join to M_KENGEN means a role row whose KENGEN_ID has no M_KENGEN entry is not
        ' returned.
        strSQL.Append(" AND a.KENGEN_ID = b.KENGEN_ID")
        strSQL.Append(" AND b.KENGEN_ID = @KENGEN_ID")

        Dim sqlParam As DataTable = CommonMdl.CreateParamDataTable()
        CommonMdl.AddParamDataTable(sqlParam, "@USER_ID", SqlDbType.VarChar, userId)
        CommonMdl.AddParamDataTable(sqlParam, "@KENGEN_ID", SqlDbType.VarChar, kinoId)

        Dim dt As DataTable = CommonMdl.GetDataTable(strSQL.ToString(), sqlParam)
        ' Logs the value of mdlCommandTextWithParameters as it stands after GetDataTable has run.
        logger.Info(mdlCommandTextWithParameters)

        ' Nothing or no rows means no setting exists for this user and function, so the default is
        ' to allow.
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then
            Return True
        End If

        For Each dr As DataRow In dt.Rows
            ' FncConvZeno turns DBNull into 0, so a NULL USE_FLG counts like 0; with rows 0 and 1
            ' the loop returns True at the second row.
            If Not FncConvZeno(dr("USE_FLG")).Equals(0D) Then
                Return True
            End If
        Next

        Return False
    End Function
#End Region

#Region "入力チェック"
    ''' <summary>
    ''' 電話・FAX番号の形式チェック。未入力は可。0 で始まる数字 10～11 桁、ハイフンは数字の間に 2 つまで。
    ''' </summary>
    Public Function IsValidTelNumber(ByVal strValue As String) As Boolean
        ' Nothing and "" pass, but a whitespace-only string reaches the regex and fails.
        If String.IsNullOrEmpty(strValue) Then
            Return True
        End If
        ' The first pattern fixes the shape and the second counts the digits: "03-1234-5678"
        ' passes both with 10 digits; "03-12-34-56" fails the first pattern with three hyphens.
        Return Regex.IsMatch(strValue, "^0[0-9]+(-[0-9]+){0,2}$") AndAlso
            Regex.IsMatch(strValue.Replace("-", ""), "^[0-9]{10,11}$")
    End Function

    ''' <summary>
    ''' 携帯電話番号の形式チェック。未入力は可。070/080/090 で始まる数字 11 桁、ハイフンは数字の間に 2 つまで。
    ''' </summary>
    Public Function IsValidMobileNumber(ByVal strValue As String) As Boolean
        If String.IsNullOrEmpty(strValue) Then
            Return True
        End If
        ' "090-1234-5678" strips to 09012345678, which is 11 digits starting 090, so True;
        ' "060-1234-5678" fails the second pattern.
        Return Regex.IsMatch(strValue, "^0[0-9]+(-[0-9]+){0,2}$") AndAlso
            Regex.IsMatch(strValue.Replace("-", ""), "^0[789]0[0-9]{8}$")
    End Function

    ''' <summary>
    ''' 郵便番号の形式チェック（000-0000）
    ''' </summary>
    Public Function IsPostCD(ByVal strValue As String) As Boolean
        ' Unlike the other checks here, empty input is invalid: Nothing returns False and "" fails
        ' the pattern.
        If strValue Is Nothing Then
            Return False
        End If
        Return Regex.IsMatch(strValue, "^[0-9]{3}-[0-9]{4}$")
    End Function

    ''' <summary>
    ''' メールアドレスの形式チェック。未入力は可。
    ''' </summary>
    Public Function IsValidMailAddress(ByVal strValue As String) As Boolean
        If String.IsNullOrEmpty(strValue) Then
            Return True
        End If
        Return Regex.IsMatch(strValue,
            "^[A-Za-z0-9!#$%&'*+/=?^_`{|}~.\-]+@[A-Za-z0-9](?:[A-Za-z0-9\-]*[A-Za-z0-9])?(?:\.[A-Za-z0-9](?:[A-Za-z0-9\-]*[A-Za-z0-9])?)+$")
    End Function
#End Region

#Region "CSV出力"
    ''' <summary>
    ''' CSV出力処理（データグリッドビュー、タイトル、ヘッダ出力有無、出力値区分）。
    ''' 表示中の列（表示順）と表示中の行を、保存ダイアログで選んだファイルに Shift_JIS で書き出す。
    ''' </summary>
    ''' <param name="dgv">データグリッドビュー</param>
    ''' <param name="strTitle">タイトル（ダイアログの見出しと既定のファイル名）</param>
    ''' <param name="blnHeader">True:列見出しを1行目に出力</param>
    ''' <param name="intValueKbn">0:セルの値、1:画面表示の書式の値</param>
    Public Sub OutPutCsv(ByVal dgv As DataGridView, ByVal strTitle As String,
                         Optional ByVal blnHeader As Boolean = True,
                         Optional ByVal intValueKbn As Integer = 0)
        Dim logger As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim cMsg As New CommonMsg

        Using sfd As New SaveFileDialog()
            sfd.Title = strTitle
            ' The title plus a yyyyMMddHHmmss timestamp means exports repeat a name only if they
            ' are made within the same second.
            sfd.FileName = strTitle & "_" & GetDateTime().ToString("yyyyMMddHHmmss") & ".csv"
            sfd.Filter = "CSVファイル(*.csv)|*.csv|すべてのファイル(*.*)|*.*"
            sfd.DefaultExt = "csv"
            sfd.OverwritePrompt = True

            ' A cancelled dialog leaves without writing anything or showing a message.
            If sfd.ShowDialog() <> DialogResult.OK Then
                Exit Sub
            End If

            Try
                '表示中の列を表示順に取得
                Dim cols As List(Of DataGridViewColumn) =
                    dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(dc) dc.Visible).OrderBy(Function(dc) dc.DisplayIndex).ToList()

                Dim sb As New StringBuilder
                Dim fields As New List(Of String)

                If blnHeader Then
                    For Each c As DataGridViewColumn In cols
                        fields.Add(CsvField(c.HeaderText))
                    Next
                    sb.Append(String.Join(",", fields)).Append(vbCrLf)
                End If

                For Each row As DataGridViewRow In dgv.Rows
                    ' IsNewRow skips the blank input row shown at the bottom when the grid allows
                    ' adding rows.
                    If row.IsNewRow OrElse Not row.Visible Then
                        Continue For
                    End If
                    fields.Clear()
                    For Each c As DataGridViewColumn In cols
                        If intValueKbn = 1 Then
                            ' c.Index, not DisplayIndex, picks the cell. FormattedValue carries
                            ' screen formatting such as "1,000", which CsvField then quotes
                            ' because of its comma.
                            fields.Add(CsvField(FncConvEmpty(row.Cells(c.Index).FormattedValue)))
                        Else
                            fields.Add(CsvField(FncConvEmpty(row.Cells(c.Index).Value)))
                        End If
                    Next
                    sb.Append(String.Join(",", fields)).Append(vbCrLf)
                Next

                ' Code page 932 is Shift_JIS, and False overwrites an existing file. The whole
                ' text is built first, so the file is only opened after every row has been read.
                Using sw As New System.IO.StreamWriter(sfd.FileName, False, Encoding.GetEncoding(932))
                    sw.Write(sb.ToString())
                End Using

                cMsg.DispMsg("I0103", strTitle, "CSV出力", sfd.FileName)

            Catch ex As Exception
                ' Any failure while reading or writing shows E0028, and only the stack trace is
                ' logged.
                cMsg.DispMsg("E0028", strTitle, "CSV出力")
                logger.Error(ex.StackTrace)
            End Try
        End Using
    End Sub

    ''' <summary>
    ''' CSVの1項目：カンマ・ダブルクォート・改行を含む値はダブルクォートで囲む
    ''' </summary>
    Private Function CsvField(ByVal strValue As String) As String
        ' "a,b" becomes "\"a,b\"", and embedded quotes are doubled, so the text say "hi" becomes
        ' "\"say \"\"hi\"\"\"".
        If strValue.IndexOfAny({","c, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then
            Return """" & strValue.Replace("""", """""") & """"
        End If
        Return strValue
    End Function
#End Region

End Class
