' Holds helpers on the Common partial class: a routine that spreads a received amount over a
' contract's outstanding billing details, small lookups (next guarantee sequence, current tax
' rate, a URL from M_KBN), a config read, HMAC, salt and AES date helpers, a blocking form POST
' that pulls a status/result pair out of JSON, and the nested SetComboBox class that fills combo
' boxes from master tables. The database helpers build SQL in a StringBuilder, pass values through
' a parameter DataTable made by CreateParamDataTable and AddParamDataTable, and read rows through
' GetDataTable. Most of them catch their own exceptions, log through log4net and return a sentinel
' such as -1, an empty string or False instead of throwing. EncryptDate writes a "cipher_iv"
' string that DecryptDate splits back apart.
Imports System.IO
Imports System.Text
Imports System.Configuration
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports Newtonsoft.Json.Linq
Imports System.Text.RegularExpressions
Imports log4net

Partial Public Class Common

#Region "ジャンクリロジック"
    ''' <summary>
    ''' 業者相殺(リトライ)
    ''' </summary>
    ''' <param name="_NyknId"></param>
    ''' <param name="_NyknSeq"></param>
    ''' <param name="_KEIYAKU_ID"></param>
    ''' <param name="_wKingaku"></param>
    ''' <param name="_createDate"></param>
    ''' <param name="_strTimeout"></param>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Private Function doGyoshaSousai_Retry(ByVal command As System.Data.SqlClient.SqlCommand,
                                          ByVal _NyknId As Decimal,
                                          ByVal _NyknSeq As Integer,
                                          ByVal _KEIYAKU_ID As Decimal,
                                          ByVal _wKingaku As Decimal,
                                          ByVal _createDate As DateTime,
                                          ByVal _strTimeout As String) As Boolean

        ' Reused for every query in this method: it first holds the item ranking query, then it is
        ' cleared and rebuilt on each pass of the allocation loop.
        Dim sbSelectSql As New StringBuilder
        Dim _wNyukinItem As New StringBuilder

        Dim _dtParam As DataTable
        Dim _dt As DataTable
        Dim _dtSeikyu As DataTable

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)

        Dim _result As Boolean = True
        Try
            ' Ranks payment items into three disjoint groups: class 230 with SETTEI_KBN 2 first,
            ' other classes with SETTEI_KBN 2 second, everything else third, each sorted by
            ' SETTEI_KBN then NYUKIN_ITEM. Items with class 230 but another SETTEI_KBN, or a NULL
            ' class or SETTEI_KBN, match none of the branches and fall to the ELSE rank later.
            sbSelectSql.Append("SELECT NYUKIN_ITEM FROM ")
            sbSelectSql.Append("( ")
            sbSelectSql.Append("SELECT 1 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN = " & 230 & " AND SETTEI_KBN = 2")
            sbSelectSql.Append(" UNION  ")
            sbSelectSql.Append("SELECT 2 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN = 2")
            sbSelectSql.Append(" UNION  ")
            sbSelectSql.Append("SELECT 3 AS KBN,NYUKIN_ITEM,SETTEI_KBN FROM M_NYUKIN_ITEM WHERE CLASS_KBN <> " & 230 & " AND SETTEI_KBN <> 2")
            sbSelectSql.Append(") AS A ")
            sbSelectSql.Append("ORDER BY KBN,SETTEI_KBN,NYUKIN_ITEM ")
            _dtParam = CommonMdl.CreateParamDataTable()
            _dt = GetDataTable(command, sbSelectSql.ToString, _dtParam)

            ' Turns the ranked rows into CASE branches, so the first row gets rank 1, the second
            ' rank 2, and so on. For example, ranked items 5, 2 and 9 become "WHEN NYUKIN_ITEM = 5
            ' THEN 1 WHEN NYUKIN_ITEM = 2 THEN 2 WHEN NYUKIN_ITEM = 9 THEN 3". If an item appears
            ' twice, its first WHEN wins.
            For i As Integer = 0 To _dt.Rows.Count - 1
                _wNyukinItem.Append(" WHEN NYUKIN_ITEM = " & _dt.Rows(i)("NYUKIN_ITEM").ToString & "")
                _wNyukinItem.Append(" THEN " & CStr((i + 1)) & "")
            Next

            ' Each pass applies part of the remaining amount to one billing detail and re-queries.
            ' The loop ends when the amount reaches zero, when nothing outstanding is left, or
            ' when any write fails. An amount that is zero or negative on entry writes nothing and
            ' returns True.
            While _wKingaku > 0
                sbSelectSql.Clear()
                sbSelectSql.Append("SELECT  ")
                sbSelectSql.Append(" TOP 1 ")
                sbSelectSql.Append(" a.SEIKYU_ID, ")
                sbSelectSql.Append(" a.SEQ_NO, ")
                sbSelectSql.Append(" a.SEIKYUSAKI_ID, ")
                sbSelectSql.Append(" ISNULL(a.SEIKYU_GAKU, 0) AS SEIKYU_GAKU, ")
                sbSelectSql.Append(" ISNULL(a.TAX_GAKU, 0)    AS TAX_GAKU, ")
                sbSelectSql.Append(" ISNULL(a.NYUKIN_GAKU, 0) AS NYUKIN_GAKU, ")
                sbSelectSql.Append(" ISNULL(a.SEIKYU_GAKU, 0) + ISNULL(a.TAX_GAKU, 0) - ISNULL(a.NYUKIN_GAKU, 0) AS MISHU ")
                sbSelectSql.Append(" FROM T_SEIKYUM a,T_SEIKYU b ")
                sbSelectSql.Append("WHERE b.KEIYAKU_ID = @KEIYAKU_ID ")
                ' Only details that still have money owing (billed plus tax minus already
                ' received) are candidates. The query runs again after each write, so which row
                ' comes next depends on what the previous pass wrote.
                sbSelectSql.Append("  AND ISNULL(a.SEIKYU_GAKU,0) + ISNULL(a.TAX_GAKU,0) - ISNULL(a.NYUKIN_GAKU,0) > 0 ")
                sbSelectSql.Append("  AND NYUKIN_KBN NOT IN (" & 6 & ", " & 98 & ") ")
                sbSelectSql.Append("  AND a.SEIKYU_ID = b.SEIKYU_ID ")

                ' Sorts the oldest billing month first, then by the item rank built above.
                ' Unranked items get 10000, so they are used last within a month.
                sbSelectSql.Append("ORDER BY b.SEIKYU_MONTH ")

                sbSelectSql.Append(",CASE ")
                sbSelectSql.Append(_wNyukinItem.ToString)
                sbSelectSql.Append(" ELSE 10000 END ")

                _dtParam = Nothing
                _dtParam = CommonMdl.CreateParamDataTable
                CommonMdl.AddParamDataTable(_dtParam, "@KEIYAKU_ID", SqlDbType.Decimal, _KEIYAKU_ID)
                _dtSeikyu = GetDataTable(command, sbSelectSql.ToString, _dtParam)
                log.Info(CommonMdl.mdlCommandTextWithParameters)


                ' When no outstanding detail remains, any leftover amount is not allocated
                ' anywhere and the method still returns the current result.
                If _dtSeikyu.Rows.Count = 0 Then
                    Exit While
                End If

                ' Applies the smaller of the remaining amount and the outstanding balance. For
                ' example, 15000 against an outstanding 10000 applies 10000 and leaves 5000. On
                ' the next pass, 5000 against an outstanding 8000 applies 5000, sets the remainder
                ' to 0 and ends the loop.
                Dim wNyukinGaku As Decimal = 0D
                '入金額大于等于未收
                If Math.Abs(_wKingaku) >= _dtSeikyu.Rows(0)("MISHU") Then
                    wNyukinGaku = _dtSeikyu.Rows(0)("MISHU")
                    _wKingaku = _wKingaku - _dtSeikyu.Rows(0)("MISHU")
                Else
                    wNyukinGaku = Math.Abs(_wKingaku)
                    _wKingaku = 0
                End If

                Dim _dtNyukinm As DataTable
                ' Builds one payment detail row for the chosen billing detail, using the current
                ' _NyknSeq and the fixed kind code "98" passed as text.
                _dtNyukinm = setNyukinmPara(_NyknId, _NyknSeq, CDec(_dtSeikyu.Rows(0)("SEIKYU_ID")), _
                                            CInt(_dtSeikyu.Rows(0)("SEQ_NO")), CStr(98), wNyukinGaku, "", _
                                            _createDate, _strTimeout)

                ' The insert and the two updates run in order, and each runs only if the step
                ' before it succeeded. The first failure stops the loop and is returned as False.
                _result = insNyukinm(command, _dtNyukinm)
                If _result Then
                    _result = upSeikyum(command, _dtNyukinm)
                End If
                If _result Then
                    _result = upSeikyu(command, _dtNyukinm)
                End If
                If Not _result Then
                    Exit While
                End If

                ' Each allocated billing detail gets its own payment sequence number, one higher
                ' than the previous one.
                _NyknSeq = _NyknSeq + 1

            End While

        Catch ex As Exception
            ' Shows the error to the user, logs it and returns False. Nothing here undoes the
            ' inserts or updates already sent through command on earlier passes.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

        Return _result

    End Function

#End Region

    ''' <summary>
    ''' 年齢を返す
    ''' </summary>
    ''' <param name="birthDate">誕生日</param>
    ''' <param name="today">今日の日付</param>
    ''' <returns>年齢</returns>
    Public Function GetAge(ByVal birthDate As DateTime, ByVal today As DateTime) As Integer

        ' Starts from the difference in calendar years and then subtracts one if this year's
        ' birthday is still ahead. For a birthday one day after today's month and day, 24 years
        ' apart, the check finds the birth date later than today minus 24 years and returns 23.
        Dim age As Integer = today.Year - birthDate.Year
        'まだ誕生日が来ていない場合は、1引く
        If birthDate > today.AddYears(-age) Then
            age -= 1
        End If

        Return age

    End Function

    ''' <summary>
    ''' 保証SEQを取得
    ''' </summary>
    ''' <param name="pKysId">申込ID</param>
    ''' <returns>保証SEQ </returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Function GetHoshoSeq(ByVal command As SqlClient.SqlCommand, ByVal pKysId As Integer) As Short

        Dim _dtParam As DataTable
        Dim _ds As DataTable
        Dim _sbSql As New System.Text.StringBuilder
        ' -1 is the failure sentinel. It is returned when the lookup does not yield exactly one
        ' row or when anything throws.
        Dim _ShohinkanriId As Short = -1

        Try
            _dtParam = CommonMdl.CreateParamDataTable()
            ' MAX without GROUP BY always yields one row, so a KYS_ID with no guarantees gives 1,
            ' and one whose highest SEQ_NO is 3 gives 4.
            _sbSql.Append("SELECT CASE WHEN MAX(a.SEQ_NO) IS NULL THEN 1 ELSE MAX(a.SEQ_NO)+1 END SEQ FROM M_KYS_HOSHO a")
            _sbSql.Append(" WHERE a.KYS_ID = @KYS_ID ")

            AddParamDataTable(_dtParam, "@KYS_ID", SqlDbType.Int, pKysId)

            _ds = GetDataTable(command, _sbSql.ToString, _dtParam)

            If _ds.Rows.Count <> 1 Then
                Return _ShohinkanriId
            End If
            ' Short.Parse throws for values above 32767. The catch below turns that into -1.
            Return Short.Parse(_ds.Rows(0)("SEQ"))

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return _ShohinkanriId
        Finally
            _ds = Nothing
        End Try

    End Function

    ''' <summary>
    ''' 現在の消費税率を取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history></history>
    Public Function GetDefaultTax() As Decimal
        Dim dt As DataTable
        Dim sb As New Text.StringBuilder
        Try
            sb.Append("SELECT TOP(1) a.TAX_RATE ")
            sb.Append(" FROM M_SHOHIZEI a ")
            sb.Append(" WHERE a.USE_FLG = @USE_FLG ")
            ' Compares dates as zero-padded yyyy/MM/dd text, which sorts the same way as the dates
            ' themselves. This drops the time part, so a rate starting today already counts.
            sb.Append("   AND FORMAT(a.UNYOBI_FROM, 'yyyy/MM/dd') <= FORMAT(CURRENT_TIMESTAMP, 'yyyy/MM/dd') ")
            ' Picks the most recent start date that is not in the future. TOP(1) means the row
            ' count below can only be 0 or 1.
            sb.Append(" ORDER BY a.UNYOBI_FROM DESC ")

            Dim dbParam As DataTable
            dbParam = CreateParamDataTable()
            AddParamDataTable(dbParam, "@USE_FLG", SqlDbType.SmallInt, 1)

            dt = GetDataTable(sb.ToString, dbParam)

            '取得出来た場合は、最新の消費税率を取得する
            If dt.Rows.Count = 1 Then
                Return FncConvZeno(dt.Rows(0)("TAX_RATE"))
            End If

            '取得出来なかった場合は-1を返す
            Return -1
        Catch ex As Exception
            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 認証URLを取得
    ''' </summary>
    ''' <param name="pKbnCd"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    Public Function GetAuthUrl(ByVal pKbnCd As Integer) As String

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim clsMsg As New CommonMsg
        Dim sqlSb As New StringBuilder
        Dim dtKind As DataTable
        Dim dbParam As DataTable

        Dim strAuthUrl As String = String.Empty

        Try

            dbParam = CreateParamDataTable()

            ' Reads the URL text from KBN_MEI of the M_KBN entry with the fixed kind 66, the given
            ' code and DFG 0.
            sqlSb.Append("SELECT a.KBN_MEI AS AUTH_URL ")
            sqlSb.Append("  FROM M_KBN a ")
            sqlSb.Append("WHERE a.KBN_KIND = " & 66)
            sqlSb.Append("  AND a.KBN_CD = @KBN_CD")
            sqlSb.Append("  AND a.DFG = " & 0)

            AddParamDataTable(dbParam, "@KBN_CD", SqlDbType.SmallInt, pKbnCd)
            dtKind = GetDataTable(sqlSb.ToString, dbParam)
            log.Info(mdlCommandTextWithParameters)

            ' Zero matching rows, or more than one, leave the result as an empty string. The catch
            ' also returns an empty string, so callers cannot tell "not configured" from "lookup
            ' failed".
            If dtKind.Rows.Count = 1 Then
                strAuthUrl = dtKind.Rows(0)("AUTH_URL").ToString
            End If
            Return strAuthUrl

        Catch ex As Exception
            log.Error(ex.Message & " " & ex.StackTrace)
            Return strAuthUrl
        End Try
    End Function

    ''' <summary>
    ''' POST送信タイムアウト時間取得
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetPostSendTimeOut(ByRef pPostSendTimeOut As String) As Boolean

        ' The value comes back through the ByRef parameter. A missing key gives Nothing and
        ' returns False. A key that is present but empty still returns True with an empty string.
        pPostSendTimeOut = ConfigurationManager.AppSettings.Get("POSTSendTimeOut")

        '設定値がない場合(タイムアウトなしの動作)。
        If IsNothing(pPostSendTimeOut) Then
            Return False
        End If
        Return True

    End Function

    ''' <summary>
    ''' 入力された文字列からHMACSHA256を使用してダイジェスト文字列を作成する
    ''' </summary>
    ''' <param name="pMasterSecret">マスターシークレット</param>
    ''' <param name="pStringValue">対象文字列</param>
    ''' <returns></returns>
    Public Function GenerateHMACSHA256(ByVal pMasterSecret As String, ByVal pStringValue As String) As String

        GenerateHMACSHA256 = String.Empty

        Try

            ' Creates a fresh random 16-byte salt on each call, so the same input yields a
            ' different digest every time. The salt is Base64 text of 24 characters.
            Dim saltString As String = Convert.ToBase64String(GenerateSalt(16))                         'ソルトを作成
            ' The HMAC key is the UTF-8 bytes of the salt text followed by the master secret. A
            ' verifier needs both the salt and the secret to rebuild it.
            Dim secretByte As Byte() = Encoding.UTF8.GetBytes(saltString + pMasterSecret)                       'マスターシークレットとソルトを結合する
            Dim stringHMACSHA256 As New HMACSHA256(secretByte)
            Dim hmacSHA256 As Byte() = stringHMACSHA256.ComputeHash(Encoding.UTF8.GetBytes(pStringValue))   '対象文字列をHMACSHA256文字列に変換する
            Dim sbHmacSHA256 As New StringBuilder()

            ' Writes each of the 32 hash bytes as two lowercase hex digits, giving 64 characters.
            For Each itemByte As Byte In hmacSHA256
                sbHmacSHA256.Append(itemByte.ToString("x2"))
            Next

            Dim hmacSHA256String As String = sbHmacSHA256.ToString()
            ' The output is "value_salt_hash". Base64 and hex never contain "_", so the last two
            ' "_"-separated parts are always the salt and the hash, even if the value itself
            ' contains underscores.
            GenerateHMACSHA256 = pStringValue + "_" + saltString + "_" + hmacSHA256String
            Return GenerateHMACSHA256

        Catch ex As Exception

            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message & " " & ex.StackTrace)
            Return GenerateHMACSHA256

        End Try

    End Function

    ''' <summary>
    ''' ソルト作成
    ''' </summary>
    ''' <param name="length">（バイト数指定）</param>
    ''' <returns></returns>
    Public Function GenerateSalt(ByVal length As Integer) As Byte()

        Dim randomNumber As System.Security.Cryptography.RandomNumberGenerator = System.Security.Cryptography.RandomNumberGenerator.Create()
        ' Dim with an upper bound of length - 1 gives exactly length bytes, and length 0 gives an
        ' empty array.
        Dim salt(length - 1) As Byte

        randomNumber.GetBytes(salt)

        Return salt

    End Function

    ''' <summary>
    ''' 配列の結合
    ''' </summary>
    ''' <param name="arr1">1つ目の配列</param>
    ''' <param name="arr2">2つ目の配列</param>
    ''' <returns>結合された配列</returns>
    Public Function Combine(ByVal arr1 As Byte(), ByVal arr2 As Byte()) As Byte()

        ' The result holds arr1 followed by arr2. For example, {1,2} and {3} give {1,2,3}, and two
        ' empty arrays give an empty array.
        Dim result(arr1.Length + arr2.Length - 1) As Byte
        Array.Copy(arr1, result, arr1.Length)
        Array.Copy(arr2, 0, result, arr1.Length, arr2.Length)

        Return result

    End Function

    ''' <summary>
    ''' 一括処理実行
    ''' </summary>
    ''' <param name="pUrl">urlアドレス</param>
    ''' <param name="pTimeOut">タイムアウト秒数</param>
    ''' <param name="pTempAuthFlg">仮認証フラグ</param>
    ''' <param name="pLicenseKey">ライセンスキー</param>
    ''' <param name="pTerminalId">ターミナルID</param>
    Public Function RunBatchProcessAsync(ByVal pUrl As String, ByVal pTimeOut As Integer, ByVal pTempAuthFlg As String, _
                                         ByVal pLicenseKey As String, Optional ByVal pTerminalId As String = "") As Tuple(Of String, String)

        Dim status As String
        Dim result As String
        ' The timeout applies to the whole POST. The three form fields carry the license key, the
        ' terminal ID (empty by default) and the temporary-auth flag.
        Dim httpClient As New Net.Http.HttpClient
        Dim content As New Net.Http.FormUrlEncodedContent(New Dictionary(Of String, String) From {{"Lic_Key", pLicenseKey}, {"Term_Id", pTerminalId}, {"Temp_Flg", pTempAuthFlg}})
        httpClient.Timeout = TimeSpan.FromSeconds(pTimeOut)

        Try

            Dim response As Threading.Tasks.Task(Of Net.Http.HttpResponseMessage) = httpClient.PostAsync(pUrl, content)
            ' Waits synchronously, so the caller's thread is blocked until the response arrives or
            ' the timeout throws.
            response.Wait()

            ' Takes the text from the first "{" that is followed by "status" up to the last "}" in
            ' the body, because the quantifier is greedy. The HTTP status code is not checked, so
            ' only the body matters.
            Dim jsonText As String = Regex.Match(response.Result.Content.ReadAsStringAsync.Result, "{\s*""status""[\s\S]*\}").Value
            ' Cuts the match at its first line feed, so the JSON object must fit on one line. For
            ' example, a body of "noise\n{"status":"1","result":"x"}\nend}" first matches up to
            ' the final "}", and the cut leaves just the object.
            Dim endIndex As Integer = jsonText.IndexOf(vbLf)
            If endIndex > 0 Then
                jsonText = jsonText.Substring(0, endIndex)
            End If

            Dim jsonObj As JObject = JObject.Parse(jsonText)
            status = jsonObj("status").ToString
            result = jsonObj("result").ToString

            Return Tuple.Create(status, result)
        Catch ex As Exception

            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message & " " & ex.StackTrace)
            ' Any failure returns status "0" with an empty result. Failures include a timeout, a
            ' body with no match (an empty string fails to parse) or a missing key.
            Return Tuple.Create(Of String, String)(0.ToString, "")

        End Try

    End Function

    ''' <summary>
    ''' 日付暗号化メソッド
    ''' </summary>
    ''' <param name="dateToEncrypt">暗号化したい日付</param>
    ''' <param name="pKey">キー</param>
    ''' <returns></returns>
    Public Function EncryptDate(dateToEncrypt As DateTime, ByVal pKey As String) As String

        ' In a .NET custom format, "/" becomes the current culture's date separator. Encryption
        ' and decryption therefore have to run under cultures that share that separator.
        Dim stringDate As String = dateToEncrypt.ToString("yyyy/MM/dd")
        Dim encrypted() As Byte = System.Text.Encoding.UTF8.GetBytes(stringDate)

        Try

            Dim aesAlg As System.Security.Cryptography.Aes = System.Security.Cryptography.Aes.Create()
            Dim dbKey As Byte() = System.Text.Encoding.UTF8.GetBytes(pKey)  'DBから取得したキー
            ' The key text is fitted to the AES key length before use, so the same pKey must be
            ' given to DecryptDate.
            aesAlg.Key = MainModule.comDBIni.ResizeBytesArray(dbKey, aesAlg.Key.Length)
            ' A new random IV is made on every call, so the same date encrypts differently each
            ' time. The IV is returned with the ciphertext because decryption needs it.
            aesAlg.GenerateIV()
            Dim encryptor As ICryptoTransform = aesAlg.CreateEncryptor(aesAlg.Key, aesAlg.IV)


            Dim msEncrypt As New MemoryStream()
            Dim csEncrypt As New CryptoStream(msEncrypt, encryptor, CryptoStreamMode.Write)
            csEncrypt.Write(encrypted, 0, encrypted.Length)
            ' FlushFinalBlock writes the padded last block. Without it, the memory stream would
            ' lack the final bytes, and the 10-byte date text would not become its 16-byte block.
            csEncrypt.FlushFinalBlock()

            ' The format is "cipherBase64_ivBase64". Base64 never contains "_", so DecryptDate can
            ' split on it safely.
            Return Convert.ToBase64String(msEncrypt.ToArray()) & "_" & Convert.ToBase64String(aesAlg.IV)

        Catch ex As System.Exception

            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message & " " & ex.StackTrace)
            Return String.Empty

        End Try

    End Function

    ''' <summary>
    ''' 日付復号化メソッド
    ''' </summary>
    ''' <param name="encryptedDate">暗号化された日付文字列</param>
    ''' <param name="pKey">キー</param>
    ''' <returns></returns>
    Public Function DecryptDate(encryptedDate As String, ByVal pKey As String) As Date

        ' The string is split and the ciphertext decoded before the Try block, so malformed Base64
        ' in the first part throws to the caller. A missing "_" fails inside the Try block, when
        ' values(1) is read.
        Dim values As String() = encryptedDate.Split({"_"}, StringSplitOptions.None)
        Dim cipher As Byte() = Convert.FromBase64String(values(0))

        Try

            Dim aesAlg As Aes = Aes.Create()
            Dim dbKey As Byte() = Text.Encoding.UTF8.GetBytes(pKey)  'DBから取得したキー
            Dim iv As Byte() = Convert.FromBase64String(values(1))
            aesAlg.Key = MainModule.comDBIni.ResizeBytesArray(dbKey, aesAlg.Key.Length)
            aesAlg.IV = iv
            Dim decryptor As ICryptoTransform = aesAlg.CreateDecryptor(aesAlg.Key, aesAlg.IV)


            Dim msDecrypt As New MemoryStream(cipher)
            Dim csDecrypt As New CryptoStream(msDecrypt, decryptor, CryptoStreamMode.Read)
            Dim srDecrypt As New StreamReader(csDecrypt)
            Dim result As String = srDecrypt.ReadToEnd()
            ' The text must match yyyy/MM/dd exactly, with the current culture supplying the
            ' separator, mirroring EncryptDate.
            Dim decryptedDate As Date = Date.ParseExact(result, "yyyy/MM/dd", Nothing)
            Return decryptedDate

        Catch ex As Exception

            LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message & " " & ex.StackTrace)
            Return String.Empty

        End Try

    End Function

#Region "SetComboBox"
    Partial Public Class SetComboBox

#Region "区分コードからコンボ選択肢追加メソッド"
        ''' <summary>
        ''' 区分コードからコンボ選択肢追加メソッド(区分コード別)
        ''' </summary>
        ''' <param name="objCmb">対象のコンボオブジェクト</param>
        ''' <param name="blnBlank">空白を入れる場合True</param>
        ''' <param name="intKbnKind">区分情報</param>
        ''' <param name="intDfg">データ格納区分 -1の場合、すべて取得する</param>
        ''' <returns>True:成功 False:失敗</returns>
        ''' <remarks></remarks>
        Public Shared Function SetCmbKbn(ByVal objCmb As Object, ByVal blnBlank As Boolean, ByVal intKbnKind As Integer, _
                                         Optional ByVal intDfg As Integer = 0) As Boolean
            Dim clsMsg As New CommonMsg

            Dim dtMKbn As DataTable
            Dim drMKbn As DataRow
            Dim sbSql As New Text.StringBuilder
            Dim dbParam As DataTable
            ' The bound table always has the columns "id" and "Name". With blnBlank, an empty
            ' first row lets the user choose nothing.
            Dim dvArea As New DataTable '表示用

            With dvArea
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))

                If blnBlank = True Then
                    .Rows.Add("", "")
                End If

            End With

            Try
                ' SQL文
                sbSql.Append("SELECT KBN_CD, KBN_MEI FROM M_KBN ")
                sbSql.Append("WHERE KBN_KIND = @KBN_KIND ")

                '-1以外の場合
                If intDfg <> -1 Then
                    sbSql.Append(" AND DFG = @DFG")
                End If

                ' Options appear in DISPSORT order rather than by code.
                sbSql.Append(" ORDER BY DISPSORT")

                dbParam = CreateParamDataTable()
                AddParamDataTable(dbParam, "@KBN_KIND", SqlDbType.SmallInt, intKbnKind)
                AddParamDataTable(dbParam, "@DFG", SqlDbType.SmallInt, intDfg)

                dtMKbn = GetDataTable(sbSql.ToString, dbParam)

                For Each drMKbn In dtMKbn.Rows
                    dvArea.Rows.Add(drMKbn("KBN_CD"), drMKbn("KBN_MEI").ToString)
                Next

            Catch ex As Exception
                LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtMKbn = Nothing
                drMKbn = Nothing
            End Try

            With objCmb
                .DataSource = dvArea
                .ValueMember = "id"
                .DisplayMember = "Name"
            End With
            ValueComboBoxCell.Bind(objCmb)

        End Function

        ''' <summary>
        ''' 区分コードからコンボ選択肢追加メソッド(複数区分コード)
        ''' </summary>
        ''' <param name="objCmb">対象のコンボオブジェクト</param>
        ''' <param name="blnBlank">空白を入れる場合True</param>
        ''' <param name="intKbnKind">区分情報</param>
        ''' <param name="lstKbnCd">区分内容リスト</param>
        ''' <param name="intDfg">データ格納区分 -1の場合、すべて取得する</param>
        ''' <returns>True:成功 False:失敗</returns>
        ''' <remarks></remarks>
        Public Shared Function SetCmbKbnCd(ByVal objCmb As Object, ByVal blnBlank As Boolean, ByVal intKbnKind As Integer, _
                                         ByVal lstKbnCd As List(Of Integer), Optional ByVal intDfg As Integer = 0) As Boolean
            Dim clsMsg As New CommonMsg

            Dim dtMKbn As DataTable
            Dim drMKbn As DataRow
            Dim sbSql As New Text.StringBuilder
            Dim dbParam As DataTable
            Dim dvArea As DataTable '表示用
            Dim strKbnCd As New Text.StringBuilder

            ' Builds a literal IN list from the integer codes. For example, {1,3} gives " AND
            ' KBN_CD IN (1,3)". An empty list adds no filter, so every code of the kind is listed.
            For i As Integer = 0 To lstKbnCd.Count - 1
                If i = 0 Then
                    strKbnCd.Append(" AND KBN_CD IN (" & lstKbnCd(i) & "")
                Else
                    strKbnCd.Append("," & lstKbnCd(i) & "")
                End If
            Next

            If strKbnCd.Length > 0 Then
                strKbnCd.Append(")"c)
            End If

            dvArea = New DataTable
            With dvArea
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))

                If blnBlank = True Then
                    .Rows.Add("", "")
                End If

            End With

            Try
                ' SQL文
                sbSql.Append("SELECT KBN_CD, KBN_MEI FROM M_KBN ")
                sbSql.Append("WHERE KBN_KIND = @KBN_KIND ")
                sbSql.Append(strKbnCd)

                '-1以外の場合
                If intDfg <> -1 Then
                    sbSql.Append(" AND DFG = @DFG")
                End If

                sbSql.Append(" ORDER BY DISPSORT")

                dbParam = CreateParamDataTable()
                AddParamDataTable(dbParam, "@KBN_KIND", SqlDbType.SmallInt, intKbnKind)
                AddParamDataTable(dbParam, "@DFG", SqlDbType.SmallInt, intDfg)

                dtMKbn = GetDataTable(sbSql.ToString, dbParam)

                For Each drMKbn In dtMKbn.Rows
                    dvArea.Rows.Add(drMKbn("KBN_CD"), drMKbn("KBN_MEI").ToString)
                Next

            Catch ex As Exception
                LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtMKbn = Nothing
                drMKbn = Nothing
            End Try

            ' Binding matches SetCmbKbn's "id" and "Name" columns, with the codes as values and
            ' KBN_MEI as the displayed text.
            With objCmb
                .DataSource = dvArea
                .ValueMember = "id"
                .DisplayMember = "Name"
            End With

        End Function

        ''' <summary>
        ''' 消費税率のコンボ選択肢追加メソッド
        ''' </summary>
        ''' <param name="objCmb">対象のコンボオブジェクト</param>
        ''' <param name="blnBlank">空白を入れる場合True</param>
        ''' <returns>True:成功 False:失敗</returns>
        ''' <remarks></remarks>
        Public Shared Function SetCmbTax(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean

            Dim dtMKbn As DataTable
            Dim drMKbn As DataRow
            Dim sbSql As New Text.StringBuilder
            Dim dbParam As DataTable
            Dim dvArea As New DataTable '表示用

            With dvArea
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))

                If blnBlank = True Then
                    .Rows.Add("", "")
                End If

            End With

            Try
                ' SQL文
                sbSql.Append("SELECT A.TAX_RATE ")
                sbSql.Append(" FROM M_SHOHIZEI A ")
                sbSql.Append(" WHERE A.USE_FLG = @USE_FLG ")
                ' Lists every tax rate whose USE_FLG is 1, in SEQ_NO order, unlike GetDefaultTax,
                ' which picks only the current rate.
                sbSql.Append(" ORDER BY A.SEQ_NO ")

                dbParam = CreateParamDataTable()
                AddParamDataTable(dbParam, "@USE_FLG", SqlDbType.SmallInt, 1)
                dtMKbn = GetDataTable(sbSql.ToString, dbParam)

                For Each drMKbn In dtMKbn.Rows
                    ' The rate is both the value and the displayed text.
                    dvArea.Rows.Add(drMKbn("TAX_RATE"), drMKbn("TAX_RATE").ToString)
                Next

            Catch ex As Exception
                LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtMKbn = Nothing
                drMKbn = Nothing
            End Try

            With objCmb
                .DataSource = dvArea
                .ValueMember = "id"
                .DisplayMember = "Name"
            End With
            ValueComboBoxCell.Bind(objCmb)
        End Function

#End Region

#Region "入金項目のコンボセット"
        ''' <summary>
        ''' 入金項目のコンボセット
        ''' </summary>
        ''' <param name="objCmb">対象のコンボオブジェクト</param>
        ''' <param name="blnBlank">空白を入れる場合True</param>
        ''' <returns>True:成功 False:失敗</returns>
        ''' <remarks></remarks>
        Public Shared Function SetCmbNyukinkoumoku(ByVal objCmb As Object, ByVal blnBlank As Boolean, _
                                                   ByVal lstSettei As List(Of Integer)) As Boolean

            Dim dtNyukinItem As DataTable
            Dim dr As DataRow
            Dim sbSql As New Text.StringBuilder
            Dim strSettei As New Text.StringBuilder
            Dim dvArea As DataTable '表示用

            ' Builds a literal SETTEI_KBN IN list. For example, {2} gives " AND SETTEI_KBN IN
            ' (2)". An empty list means items of every SETTEI_KBN are offered.
            For i As Integer = 0 To lstSettei.Count - 1
                If i = 0 Then
                    strSettei.Append(" AND SETTEI_KBN IN (" & lstSettei(i) & "")
                Else
                    strSettei.Append("," & lstSettei(i) & "")
                End If
            Next

            If strSettei.Length > 0 Then
                strSettei.Append(")"c)
            End If

            dvArea = New DataTable
            With dvArea
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))

                If blnBlank = True Then
                    .Rows.Add("", "")
                End If
            End With

            Try
                ' SQL文
                sbSql.Append("SELECT NYUKIN_ITEM,NYUKIN_ITEM_MEI")
                sbSql.Append(" FROM M_NYUKIN_ITEM ")
                ' Only rows with DFG 0 are offered. There are no parameters, so the GetDataTable
                ' overload without a parameter table is used.
                sbSql.Append(" WHERE DFG = " & 0)
                sbSql.Append(strSettei)
                sbSql.Append(" ORDER BY NYUKIN_ITEM ")

                dtNyukinItem = GetDataTable(sbSql.ToString)

                For Each dr In dtNyukinItem.Rows
                    ' The value is NYUKIN_ITEM converted to a string, while SetCmbKbn stores the
                    ' raw KBN_CD. Code reading SelectedValue should expect text here.
                    dvArea.Rows.Add(dr("NYUKIN_ITEM").ToString, dr("NYUKIN_ITEM_MEI"))
                Next

            Catch ex As Exception
                LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtNyukinItem = Nothing
                dr = Nothing
            End Try

            With objCmb
                .DataSource = dvArea
                .ValueMember = "id"
                .DisplayMember = "Name"
            End With
            ValueComboBoxCell.Bind(objCmb)

        End Function
#End Region

    End Class
#End Region

End Class
