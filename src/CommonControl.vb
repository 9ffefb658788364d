' Looks up display names and other single values from master and transaction tables for Windows
' Forms screens. Each lookup builds a parameterized SELECT, runs it through GetDataTable and reads
' the first row. The Check...Exist methods wrap the matching Get... lookup and turn a non-blank
' name into True, while a zero or blank key in most of them counts as existing so that an
' unentered field passes. An optional DFG value of -1 leaves the DFG condition out of the query,
' and any other value adds "AND DFG = @DFG". Failures are shown in a message box and logged
' instead of thrown, so callers get an empty string, a list or a fixed Boolean rather than an
' exception.
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Security.Cryptography
Imports System.Reflection
Imports log4net

''' <summary>
''' The class holds no fields, so every call builds its own query and parameter table from scratch;
''' only GetSeqNum is Shared and can be used without an instance.
''' </summary>
Public Class CommonControl

    ''' <summary>
    ''' オーナーID存在チェック
    ''' </summary>
    ''' <param name="intOwnerID">検索対象のオーナーID</param>
    ''' <param name="frm">エラーメッセージ表示先フォーム</param>
    ''' <param name="intDfg">オーナーマスタの付番区分(任意)</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckOwnerExist(ByVal intOwnerID As Int32, ByVal frm As Form, Optional ByVal intDfg As Int32 = -1) As Boolean
        ' Only reorders the arguments so both overloads share one body; leaving intDfg out passes
        ' -1, which drops the DFG condition from the query.
        Return CheckOwnerExist(intOwnerID, intDfg, frm)
    End Function

    ''' <summary>
    ''' オーナーID存在チェック(intDfg使用時)
    ''' </summary>
    ''' <param name="intOwnerID">検索対象のオーナーID</param>
    ''' <param name="intDfg">オーナーマスタの付番区分(任意)</param>
    ''' <param name="frm">エラーメッセージ表示先フォーム</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckOwnerExist(ByVal intOwnerID As Int32, ByVal intDfg As Int32, ByVal frm As Form) As Boolean

        'オーナーIDが0の時trueを返し処理を抜ける
        If intOwnerID = 0 Then
            Return True
        End If

        Try
            ' GetOwnerMei catches its own exceptions and returns "" for them, so a failed query
            ' arrives here as an empty name and gives False; only an exception escaping
            ' GetOwnerMei reaches the Catch below.
            Dim strOwnerMei As String = GetOwnerMei(intOwnerID, intDfg)

            ' A name made only of whitespace counts the same as no matching row.
            If Not String.IsNullOrWhiteSpace(strOwnerMei) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try

        ' Reached only after the Catch, so an exception escaping GetOwnerMei is reported but the
        ' owner ID is still treated as existing.
        Return True

    End Function

    ''' <summary>
    ''' オーナーID=>オーナー名取得
    ''' </summary>
    ''' <returns>オーナー名</returns>
    Function GetOwnerMei(ByVal intOwnerID As Int32, intDfg As Int32) As String
        ' Returns OWNER_MEI from the first matching M_OWNER row, or "" when the ID is 0, no row
        ' matches, or the query throws.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strOwnerMei As String = String.Empty
        'オーナーIDが0の時処理を抜ける
        If intOwnerID = 0 Then
            Return strOwnerMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT OWNER_MEI FROM M_OWNER ")
            strSQL.Append("WHERE OWNER_ID = @OWNER_ID")
            ' Example: GetOwnerMei(5, -1) sends "SELECT OWNER_MEI FROM M_OWNER WHERE OWNER_ID =
            ' @OWNER_ID" with one parameter, while GetOwnerMei(5, 0) appends " AND DFG = @DFG" and
            ' binds @DFG = 0 as SmallInt.
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@OWNER_ID", SqlDbType.Int, intOwnerID)
            ' Must test the same condition as the SQL text above, so that every placeholder in the
            ' statement has a bound value and no extra parameter is added.
            If intDfg <> -1 Then
                AddParamDataTable(prmItems, "@DFG", SqlDbType.SmallInt, intDfg)
            End If
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            ' String.Equals here is an ordinal, case-sensitive compare, so only the exact text
            ' "DEBUG" turns this on; the entry goes out at Info level to a logger named after the
            ' method, here "GetOwnerMei".
            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' Only the first row is read; if several rows match, which one comes first is left to
            ' the database because the query has no ORDER BY. A NULL name column becomes "" since
            ' DBNull converts to an empty string.
            If dt.Rows.Count > 0 Then
                strOwnerMei = dt.Rows(0).Item("OWNER_MEI").ToString() 'オーナー名
            Else
                Return strOwnerMei '終了
            End If

            Return strOwnerMei '終了

        Catch ex As Exception
            ' Only the stack trace goes to the log here, so the exception message itself appears
            ' only in the message box.
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try

        Return strOwnerMei '終了

    End Function

    ''' <summary>
    ''' The owner name for an ID typed into a box. Text that CInt cannot convert (not a whole
    ''' number, or out of Integer range) is an ID that is not found, and gives "".
    ''' </summary>
    Function GetOwnerMeiOfText(ByVal strOwnerID As String, intDfg As Int32) As String
        Try
            ' CInt accepts text such as " 12 " and rounds a decimal like "2.5" to 2 with banker's
            ' rounding, so such text is looked up as an ID; empty or non-numeric text throws
            ' InvalidCastException and gives "".
            Return GetOwnerMei(CInt(strOwnerID), intDfg)
        Catch ex As InvalidCastException
            Return String.Empty
        Catch ex As OverflowException
            Return String.Empty
        End Try
    End Function

    ''' <summary>
    ''' ユーザーID存在チェック
    ''' </summary>
    ''' <param name="strUSER_ID">ユーザーID</param>
    ''' <param name="frm">フォーム</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckTantoshaExist(ByVal strUSER_ID As String, ByVal frm As Form, Optional ByVal intDfg As Int32 = -1) As Boolean
        ' Reorders the arguments for the shared body; an omitted intDfg of -1 means no DFG
        ' condition.
        Return CheckTantoshaExist(strUSER_ID, intDfg, frm)
    End Function
    ''' <summary>
    ''' ユーザーID存在チェック
    ''' </summary>
    ''' <param name="strUSER_ID">ユーザーID</param>
    ''' <param name="intDfg">付番区分(任意)</param>
    ''' <param name="frm">フォーム</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckTantoshaExist(ByVal strUSER_ID As String, ByVal intDfg As Int32, ByVal frm As Form) As Boolean

        'ユーザーIDが空の場合trueを返し処理を抜ける
        If String.IsNullOrWhiteSpace(strUSER_ID) Then
            Return True
        End If

        Try

            ' GetTantoMei catches its own exceptions and returns "", so a failed query shows up
            ' here as False rather than through this Catch.
            Dim strUserMei As String = GetTantoMei(strUSER_ID, intDfg) 'ユーザー名

            If Not String.IsNullOrWhiteSpace(strUserMei) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            ' Unlike CheckOwnerExist, an exception here returns False, so the user ID fails the
            ' check.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' ユーザーID=>ユーザー名取得
    ''' </summary>
    ''' <param name="strUSER_ID">ユーザーID</param>
    ''' <returns>ユーザー名</returns>
    Public Function GetTantoMei(ByVal strUSER_ID As String, ByVal intDfg As Int32) As String
        ' Returns USER_MEI from the first matching M_USER row, or "" for a blank ID, no row, or an
        ' exception.
        Dim cmsg As New CommonMsg
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strUserMei As String = String.Empty

        'ユーザーIDが空の場合処理を抜ける
        If String.IsNullOrWhiteSpace(strUSER_ID) Then
            Return strUserMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT USER_MEI FROM M_USER ")
            ' The trailing space here and the leading space of the DFG clause give two spaces in a
            ' row, which the SQL parser ignores.
            strSQL.Append("WHERE USER_ID = @USER_ID ")
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If

            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The ID is bound as VarChar exactly as given, without trimming; only an
            ' all-whitespace ID is stopped by the guard above.
            AddParamDataTable(prmItems, "@USER_ID", System.Data.SqlDbType.VarChar, strUSER_ID)
            If intDfg <> -1 Then
                AddParamDataTable(prmItems, "@DFG", SqlDbType.SmallInt, intDfg)
            End If
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckTantoshaExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                strUserMei = dt.Rows(0).Item("USER_MEI").ToString() 'ユーザー名
            Else
                Return strUserMei '終了
            End If

            Return strUserMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            ' strUserMei is assigned only just before the successful return, so the value returned
            ' from this Catch is always "".
            Return strUserMei
        End Try

    End Function

    ''' <summary>
    ''' 協力業者ID存在チェック
    ''' </summary>
    ''' <param name="intGYS_ID">業者ID</param>
    ''' <param name="frm">フォーム</param>
    ''' <param name="intDfg">業者マスタの付番区分(任意)</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckGYSExist(ByVal intGYS_ID As Int32, ByVal frm As Form, Optional ByVal intDfg As Int32 = -1) As Boolean
        ' Reorders the arguments for the shared body; an omitted intDfg of -1 means no DFG
        ' condition.
        Return CheckGYSExist(intGYS_ID, intDfg, frm)
    End Function

    ''' <summary>
    ''' 協力業者ID存在チェック
    ''' </summary>
    ''' <param name="intGYS_ID">協力業者ID</param>
    ''' <param name="intDfg">協力業者マスタの付番区分(任意)</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckGYSExist(ByVal intGYS_ID As Int32, ByVal intDfg As Int32, ByVal frm As Form) As Boolean

        If String.IsNullOrWhiteSpace(intGYS_ID) Then
            Return True
        End If

        Try

            ' GetGYSMei catches its own exceptions and returns "", so a failed query shows up here
            ' as False.
            Dim strGYSMei As String = GetGYSMei(intGYS_ID, intDfg) '業者名

            If Not String.IsNullOrWhiteSpace(strGYSMei) Then
                Return True
            Else
                Return False


            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            ' An exception escaping the lookup returns False, so the ID fails the check.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 協力業者ID=>協力業者名取得
    ''' </summary>
    ''' <param name="intGYS_ID">協力業者ID</param>
    ''' <param name="intDfg">付番区分名</param>
    ''' <returns>協力業者名</returns>
    Public Function GetGYSMei(ByVal intGYS_ID As Int32, ByVal intDfg As Int32) As String

        ' Returns KANREN_GYS_MEI from the first matching M_KANREN_GYS row, or "" when no row
        ' matches or the query throws.
        Dim cmsg As New CommonMsg
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strGYSMei As String = String.Empty

        If String.IsNullOrWhiteSpace(intGYS_ID) Then
            Return strGYSMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT KANREN_GYS_MEI FROM M_KANREN_GYS ")
            strSQL.Append("WHERE KANREN_GYS_ID = @KANREN_GYS_ID ")
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If

            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The ID is bound as Int, and @DFG is added only under the same condition that
            ' appended it to the SQL text.
            AddParamDataTable(prmItems, "@KANREN_GYS_ID", SqlDbType.Int, intGYS_ID)
            If intDfg <> -1 Then
                AddParamDataTable(prmItems, "@DFG", SqlDbType.SmallInt, intDfg)
            End If
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckGYSExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                ' NULL in the name column becomes "", which the check methods treat as not found.
                strGYSMei = dt.Rows(0).Item("KANREN_GYS_MEI").ToString() '協力業者名
            Else
                Return strGYSMei '終了
            End If

            Return strGYSMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            ' The name is assigned only right before the successful return, so this Catch always
            ' returns "".
            Return strGYSMei
        End Try

    End Function

    ''' <summary>
    ''' 請求先ID存在チェック
    ''' </summary>
    ''' <param name="intKYS_ID">請求先ID</param>
    ''' <param name="frm">フォーム</param>
    ''' <param name="intDfg">付番区分(任意)</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckKYSExist(ByVal intKYS_ID As Int32, ByVal frm As Form, Optional ByVal intDfg As Int32 = -1) As Boolean
        ' Reorders the arguments for the shared body; an omitted intDfg of -1 means no DFG
        ' condition.
        Return CheckKYSExist(intKYS_ID, intDfg, frm)
    End Function

    ''' <summary>
    ''' 請求先ID存在チェック
    ''' </summary>
    ''' <param name="intKYS_ID">請求先ID</param>
    ''' <param name="intDfg">付番区分(任意)</param>
    ''' <param name="frm">フォーム</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckKYSExist(ByVal intKYS_ID As Int32, ByVal intDfg As Int32, ByVal frm As Form) As Boolean
        If String.IsNullOrWhiteSpace(intKYS_ID) Then
            Return True
        End If

        Try

            ' GetKYSMei catches its own exceptions and returns "", so a failed query shows up here
            ' as False.
            Dim strKYSMei As String = GetKYSMei(intKYS_ID, intDfg) '請求先名

            If Not String.IsNullOrWhiteSpace(strKYSMei) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            ' An exception escaping the lookup returns False, so the ID fails the check.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 請求先ID=>請求先名取得
    ''' </summary>
    ''' <param name="intKYS_ID">請求先ID</param>
    ''' <returns>請求先名</returns>
    Public Function GetKYSMei(ByVal intKYS_ID As Int32, ByVal intDfg As Int32) As String
        ' Returns KYS_MEI from the first matching M_KYS row, or "" when no row matches or the
        ' query throws.
        Dim cmsg As New CommonMsg
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strKYSMei As String = String.Empty

        If String.IsNullOrWhiteSpace(intKYS_ID) Then
            Return strKYSMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT KYS_MEI FROM M_KYS ")
            strSQL.Append("WHERE KYS_ID = @KYS_ID ")
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If

            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The ID is bound as Int; @DFG follows only when intDfg is not -1, matching the SQL
            ' text built above.
            AddParamDataTable(prmItems, "@KYS_ID", SqlDbType.Int, intKYS_ID)
            If intDfg <> -1 Then
                AddParamDataTable(prmItems, "@DFG", SqlDbType.SmallInt, intDfg)
            End If

            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckKYSExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                ' NULL in KYS_MEI becomes "", which CheckKYSExist treats as not found.
                strKYSMei = dt.Rows(0).Item("KYS_MEI").ToString() '請求先名
            Else
                Return strKYSMei '終了
            End If

            Return strKYSMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strKYSMei
        End Try

    End Function


    ''' <summary>
    ''' 郵便番号存在チェック
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <returns>存在フラグ</returns>
    Public Function CheckPostalExist(ByVal strPostCD As String) As Boolean

        '郵便番号が空の場合処理を抜ける
        If String.IsNullOrWhiteSpace(strPostCD.Replace("_", "").Replace("-", "")) Then
            ' Example: a masked but unfilled entry "___-____" becomes "" once underscores and
            ' hyphens are removed, so it passes as not entered without a query.
            Return True
        End If

        Try

            ' GetAddress always inserts a comma when a row is found, so any matched postal code
            ' yields a non-blank string and True, even when all four address columns are NULL.
            Dim strAddress As String = GetAddress(strPostCD) '住所

            If Not String.IsNullOrWhiteSpace(strAddress) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            ' An exception escaping GetAddress returns False, so the postal code fails the check.
            Return False
        End Try

    End Function

    ''' <summary>
    ''' 郵便番号=>住所取得
    ''' </summary>
    ''' <param name="strPostCD">郵便番号</param>
    ''' <returns>住所</returns>
    Public Function GetAddress(ByVal strPostCD As String) As String

        ' Builds one address string from the first M_POSTAL row for the code whose DISUSE_FLG is
        ' 0, or returns "" for blank input, no row, or an exception.
        Dim cmsg As New CommonMsg
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strAddress As String = String.Empty '住所

        '郵便番号が空の場合処理を抜ける
        If String.IsNullOrWhiteSpace(strPostCD.Replace("_", "").Replace("-", "")) Then
            Return strAddress
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT A.PREF, A.CITY, A.TOWN, A.AZA_CHOME")
            strSQL.Append(" FROM")
            strSQL.Append("  M_POSTAL A")
            ' Rows with any DISUSE_FLG other than 0 are excluded, so a retired code is reported
            ' the same as an unknown one.
            strSQL.Append(" WHERE A.DISUSE_FLG = 0")
            strSQL.Append(" AND A.POST_CD = @POST_CD")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The code is bound as VarChar exactly as passed in, hyphens and mask characters
            ' included, not in the stripped form used only for the blank test above.
            AddParamDataTable(prmItems, "@POST_CD", System.Data.SqlDbType.VarChar, strPostCD)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            'デバッグログにSQL出力
            If csLog4NetLvl.Equals("DEBUG") Then
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckPostalExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                ' Example: PREF "A", CITY "B", TOWN "C", AZA_CHOME "D" give "AB,CD"; NULL columns
                ' add nothing, but the single comma between the city part and the town part is
                ' always there.
                strAddress = dr.Item("PREF").ToString() & dr.Item("CITY").ToString() & "," & dr.Item("TOWN").ToString() & dr.Item("AZA_CHOME").ToString()

            Else
                Return strAddress '終了

            End If

            Return strAddress '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strAddress
        End Try

    End Function

    ''' <summary>
    ''' 役割ID存在チェック
    ''' </summary>
    ''' <param name="intRoleID">役割ID</param>
    ''' <param name="frm">フォーム</param>
    ''' <param name="intDfg">役割マスタの付番区分(任意)</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckRoleExist(ByVal intRoleID As String, ByVal frm As Form, Optional ByVal intDfg As Int32 = -1) As Boolean
        ' Reorders the arguments for the shared body; the role ID is passed as text and an omitted
        ' intDfg of -1 means no DFG condition.
        Return CheckRoleExist(intRoleID, intDfg, frm)
    End Function

    ''' <summary>
    ''' 役割ID存在チェック
    ''' </summary>
    ''' <param name="intRoleID">役割ID</param>
    ''' <param name="intDfg">役割マスタの付番区分(任意)</param>
    ''' <param name="frm">フォーム</param>
    ''' <returns>存在フラグ</returns>
    Public Overloads Function CheckRoleExist(ByVal intRoleID As String, ByVal intDfg As Int32, ByVal frm As Form) As Boolean

        '役割IDが空の時trueを返し処理を抜ける
        If intRoleID = Nothing Then
            ' In VB, = between a String and Nothing treats Nothing as "", so both Nothing and ""
            ' return True here; text of only spaces goes on to the lookup.
            Return True
        End If

        Try
            ' GetRoleMei catches its own exceptions and returns "", so a failed query shows up
            ' here as False.
            Dim strRoleMei As String = GetRoleMei(intRoleID, intDfg)

            If Not String.IsNullOrWhiteSpace(strRoleMei) Then
                Return True
            Else
                Return False

            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try

        ' Reached only after the Catch, so an exception escaping GetRoleMei is reported but the
        ' role ID is still treated as existing.
        Return True

    End Function

    ''' <summary>
    ''' 役割ID=>役割名取得
    ''' </summary>
    ''' <param name="intRoleID">役割ID</param>
    ''' <param name="intDfg">付番区分名</param>
    ''' <returns>役割名</returns>
    Public Function GetRoleMei(ByVal intRoleID As String, intDfg As Int32) As String

        ' Returns ROLE_MEI from the first matching M_ROLE row, or "" for Nothing or "", no row, or
        ' an exception.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strRoleMei As String = String.Empty
        '役割IDが空の時処理を抜ける
        If intRoleID = Nothing Then
            Return strRoleMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT ROLE_MEI FROM M_ROLE ")
            strSQL.Append("WHERE ROLE_ID = @ROLE_ID")
            If intDfg <> -1 Then
                strSQL.Append(" AND DFG = @DFG")
            End If

            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The role ID is bound as VarChar text, and @DFG follows only when intDfg is not -1,
            ' matching the SQL text built above.
            AddParamDataTable(prmItems, "@ROLE_ID", SqlDbType.VarChar, intRoleID)
            If intDfg <> -1 Then
                AddParamDataTable(prmItems, "@DFG", SqlDbType.SmallInt, intDfg)
            End If
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                ' The logger is named after the running method, "GetRoleMei", whatever the unused
                ' constant above says.
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                strRoleMei = dt.Rows(0).Item("ROLE_MEI").ToString()
            Else
                Return strRoleMei '終了
            End If

            Return strRoleMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
        End Try

        ' Reached after the Catch; the name is assigned only just before the successful return, so
        ' this is "" there.
        Return strRoleMei '終了

    End Function

    ''' <summary>
    ''' 銀行CD=>銀行名取得
    ''' </summary>
    ''' <param name="intBankCD">銀行CD</param>
    ''' <returns>銀行名</returns>
    Public Function GetBankMei(ByVal intBankCD As Int32) As String

        ' Returns BANK_MEI from the first M_BANK row for the bank code, or "" when the code is 0,
        ' no row matches, or the query throws.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strBankMei As String = String.Empty
        '銀行CDが0の時処理を抜ける

        If intBankCD = Nothing Then
            ' For an Int32, Nothing means 0, so only bank code 0 skips the query.
            Return strBankMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT BANK_MEI FROM M_BANK ")
            strSQL.Append("WHERE BANK_CD = @BANK_CD")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@BANK_CD", System.Data.SqlDbType.SmallInt, intBankCD)

            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                ' With no branch condition, the first of several rows for the same bank code is
                ' taken, in whatever order the database returns them.
                strBankMei = dt.Rows(0).Item("BANK_MEI").ToString()
            Else
                Return strBankMei '終了
            End If

            Return strBankMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strBankMei
        End Try

        Return strBankMei '終了

    End Function

    ''' <summary>
    ''' 保証会社IDの保証会社名を取得
    ''' </summary>
    ''' <param name="intHoshoGysID">保証会社ID</param>
    ''' <returns>保証会社名</returns>
    Public Function GetHoshoGysMei(ByVal intHoshoGysID As Int32) As String

        ' Returns HOSHO_GYS_MEI from the first M_HOSHO_GYS row for the ID, or "" when the ID is 0,
        ' no row matches, or the query throws.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strGysMei As String = String.Empty
        'IDが0の時処理を抜ける

        If intHoshoGysID = Nothing Then
            ' For an Int32, Nothing means 0, so only ID 0 skips the query.
            Return strGysMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT HOSHO_GYS_MEI FROM M_HOSHO_GYS ")
            strSQL.Append("WHERE HOSHO_GYS_ID = @HOSHO_GYS_ID")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@HOSHO_GYS_ID", System.Data.SqlDbType.Int, intHoshoGysID)

            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                strGysMei = dt.Rows(0).Item("HOSHO_GYS_MEI").ToString()
            Else
                Return strGysMei '終了
            End If

            Return strGysMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strGysMei
        End Try

        Return strGysMei '終了

    End Function

    ''' <summary>
    ''' 支店CD=>支店名取得
    ''' </summary>
    ''' <param name="intBankCD">銀行CD</param>
    ''' <param name="intBranchCD">支店CD</param>
    ''' <returns>支店名</returns>
    Public Function GetBranchMei(ByVal intBankCD As Int32, ByVal intBranchCD As Int32) As String

        ' Returns BRANCH_MEI from M_BANK, the same table that holds bank names, keyed by both the
        ' bank code and the branch code.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strBranchMei As String = String.Empty
        '銀行CDまたは支店CDが0の時処理を抜ける

        If intBankCD = Nothing OrElse intBranchCD = Nothing Then
            ' Example: GetBranchMei(1, 0) returns "" without querying, since 0 equals Nothing for
            ' an Int32; both codes must be non-zero.
            Return strBranchMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT BRANCH_MEI FROM M_BANK ")
            strSQL.Append("WHERE BANK_CD = @BANK_CD")
            strSQL.Append(" AND BRANCH_CD = @BRANCH_CD")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@BANK_CD", System.Data.SqlDbType.SmallInt, intBankCD)
            ' Both codes are bound as SmallInt, the same type used for @BANK_CD in GetBankMei.
            AddParamDataTable(prmItems, "@BRANCH_CD", System.Data.SqlDbType.SmallInt, intBranchCD)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                strBranchMei = dt.Rows(0).Item("BRANCH_MEI").ToString()
            Else
                Return strBranchMei '終了
            End If

            Return strBranchMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strBranchMei
        End Try

        Return strBranchMei '終了

    End Function

    ''' <summary>
    ''' 振込先ID=>振込先名取得
    ''' </summary>
    ''' <param name="intFurikaeInfoID">口座振込情報ID</param>
    ''' <returns>振込先名</returns>
    Public Function GetFurikaeInfoMei(ByVal intFurikaeInfoID As Int32) As String

        ' Returns FURIKAE_INFO_MEI from the first M_FURIKAE_INFO row for the ID, or "" when the ID
        ' is 0, no row matches, or the query throws.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim strFurikaeInfoMei As String = String.Empty
        'IDが0の時処理を抜ける

        If intFurikaeInfoID = Nothing Then
            ' For an Int32, Nothing means 0, so only ID 0 skips the query.
            Return strFurikaeInfoMei
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT FURIKAE_INFO_MEI FROM M_FURIKAE_INFO ")
            strSQL.Append("WHERE FURIKAE_INFO_ID = @FURIKAE_INFO_ID")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@FURIKAE_INFO_ID", System.Data.SqlDbType.Int, intFurikaeInfoID)

            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(CheckOwnerExist)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                strFurikaeInfoMei = dt.Rows(0).Item("FURIKAE_INFO_MEI").ToString()
            Else
                Return strFurikaeInfoMei '終了
            End If

            Return strFurikaeInfoMei '終了

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Return strFurikaeInfoMei
        End Try

        Return strFurikaeInfoMei '終了

    End Function


    ''' <summary>
    ''' 物件番号=>物件ID,物件名取得
    ''' </summary>
    ''' <param name="intBukkenNo">物件番号</param>
    ''' <returns>物件ID,物件名</returns>
    Public Function GetBukkenNo(ByVal intBukkenNo As Int32) As String

        ' Looks up a T_BUKKEN row by its number and returns its ID and name joined into one
        ' comma-separated string.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strBukkenListBox As String = String.Empty '物件ID,物件名を返す文字列

        ' Number 0 returns "" without querying.
        If intBukkenNo = 0 Then
            Return strBukkenListBox
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT BUKKEN_ID, BUKKEN_MEI FROM T_BUKKEN ")
            strSQL.Append("WHERE BUKKEN_NO = @BUKKEN_NO ")
            ' Only rows with DFG = 0 are searched, and unlike the master lookups there is no
            ' argument to change or drop this condition.
            strSQL.Append("AND DFG = 0")


            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@BUKKEN_NO", SqlDbType.Int, intBukkenNo)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(GetBukkenNo)
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                ' Example: BUKKEN_ID 12 and BUKKEN_MEI "X" give "12,X", with the ID always written
                ' before the comma.
                strBukkenListBox = dr.Item("BUKKEN_ID").ToString() & "," & dr.Item("BUKKEN_MEI").ToString()

            End If

            ' Returns "" when no row matches, without any message to the user.
            Return strBukkenListBox

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return strBukkenListBox '終了
        End Try

    End Function

    ''' <summary>
    ''' 部屋番号=>部屋ID取得
    ''' </summary>
    ''' <param name="strRoomNo">部屋番号</param>
    ''' <param name="intBukkenID">物件ID</param>
    ''' <returns>部屋ID</returns>
    Public Function GetRoomNo(ByVal strRoomNo As String, ByVal intBukkenID As Int32) As String

        ' Returns ROOM_ID as text for a room number within one property, or "" when none is found
        ' or the query throws.
        Dim strSQL As New StringBuilder
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strRoomID As String = String.Empty '部屋IDを返す文字列

        ' In VB, = Nothing on a String is also true for "", so both skip the query; a room number
        ' of spaces is still searched.
        If strRoomNo = Nothing Then
            Return strRoomID
        End If

        Try

            'SQL作成
            strSQL.Append("SELECT ROOM_ID FROM T_ROOM ")
            strSQL.Append("WHERE ROOM_NO = @ROOM_NO ")
            ' The search is limited to the given BUKKEN_ID and to DFG = 0, so the same room number
            ' under another property does not match.
            strSQL.Append("AND BUKKEN_ID = @BUKKEN_ID AND DFG = 0")


            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The room number is bound as NVarChar, unlike the VarChar text keys used in the other
            ' lookups.
            AddParamDataTable(prmItems, "@ROOM_NO", SqlDbType.NVarChar, strRoomNo)
            AddParamDataTable(prmItems, "@BUKKEN_ID", SqlDbType.Int, intBukkenID)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                Const METHOD_NAME As String = NameOf(CommonControl) & "." & NameOf(GetBukkenNo)
                ' The logger is named after the running method, "GetRoomNo".
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            If dt.Rows.Count > 0 Then
                dr = dt.Rows(0)
                strRoomID = dr.Item("ROOM_ID").ToString()

            End If

            Return strRoomID

        Catch ex As Exception
            MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.StackTrace)
            Return strRoomID '終了
        End Try

    End Function

    ''' <summary>
    ''' M_KBN取得
    ''' </summary>
    Public Function GetKbnMei(ByVal intKbnKind As Int32, ByVal intKbnCd As Int32) As String
        ' Reads KBN_MEI from M_KBN for one kind and code pair; there is no guard, so every call
        ' runs the query, including for 0 values.
        Dim cmsg As New CommonMsg
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strKbnMei As String = ""

        Dim strSQL As New System.Text.StringBuilder
        Try
            'SQL作成
            strSQL.Append("SELECT KBN_MEI FROM M_KBN ")
            strSQL.Append("WHERE KBN_KIND = @KBN_KIND ")
            strSQL.Append("  AND KBN_CD = @KBN_CD ")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@KBN_KIND", SqlDbType.SmallInt, intKbnKind)
            AddParamDataTable(prmItems, "@KBN_CD", SqlDbType.SmallInt, intKbnCd)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' CompareTo(0) = 0 is the same test as Count = 0; no row triggers DispMsg with code
            ' E0028 and the detail text, then returns "".
            If dt.Rows.Count.CompareTo(0) = 0 Then
                cmsg.DispMsg("E0028", "", "区分名の取得", "", "", "", "")
                Return strKbnMei
            End If

            dr = dt.Rows(0)

            ' A NULL column arrives as DBNull, which is not Nothing, so this test passes and
            ' DBNull's ToString gives "".
            If Not dr.Item("KBN_MEI") Is Nothing Then
                strKbnMei = dr.Item("KBN_MEI").ToString
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
        End Try

        ' "" here means either no row, a NULL name, or an exception already reported in a message
        ' box.
        Return strKbnMei
    End Function


    ''' <summary>
    ''' 税率 一覧取得
    ''' </summary>
    ''' <returns>消費税率リスト</returns>
    Function GetShohizeiritsuList() As System.Collections.ArrayList
        ' Collects every SHOHIZEIRITSU value of M_SHOHIZEI whose SHIYOUTAISHO is 1, in REMBAN
        ' order, into an ArrayList.
        Dim cmsg As New CommonMsg
        Dim aList As New ArrayList
        Dim dt As DataTable
        Dim dr As DataRow

        Dim strSQL As New StringBuilder
        Try

            strSQL.Append("SELECT A.SHOHIZEIRITSU ")
            strSQL.Append(" FROM M_SHOHIZEI A ")
            strSQL.Append(" WHERE A.SHIYOUTAISHO = @SHIYOUTAISHO ")
            strSQL.Append(" ORDER BY A.REMBAN ")

            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            ' The filter value is fixed at 1, so callers cannot ask for any other SHIYOUTAISHO.
            AddParamDataTable(prmItems, "@SHIYOUTAISHO", SqlDbType.SmallInt, 1)
            dt = GetDataTable(strSQL.ToString, prmItems)

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' No rows shows message E0028 and returns the still-empty list instead of Nothing.
            If dt.Rows.Count.CompareTo(0) = 0 Then
                cmsg.DispMsg("E0028", "", "消費税率リストの取得", "", "", "", "")
                Return aList
            End If

            For Each dr In dt.Rows
                ' The raw column objects are added without conversion, so a NULL rate would be
                ' stored as DBNull.Value and callers must convert each item themselves.
                aList.Add(dr.Item("SHOHIZEIRITSU"))
            Next

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
        End Try

        ' After an exception the list holds whatever values were added before it.
        Return aList

    End Function

    ''' <summary>
    ''' 銀行送金ファイル名取得
    ''' </summary>
    Public Function GetSokinFileMei(ByVal intFurikomisakiKbn As Int32) As String
        ' Reads SEND_FILE_PATH from M_KOUZA_FURIKOMI for one FURIKOMISAKI_KBN value and returns it
        ' as text, or "" on no row, NULL, or exception.
        Dim cmsg As New CommonMsg
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strSokinFileMei As String = ""

        Dim strSQL As New System.Text.StringBuilder
        Try
            'SQL作成
            strSQL.Append("SELECT SEND_FILE_PATH FROM M_KOUZA_FURIKOMI ")
            strSQL.Append("WHERE FURIKOMISAKI_KBN = @FURIKOMISAKI_KBN ")

            'パラメーター設定
            Dim prmItems As DataTable

            prmItems = CreateParamDataTable()
            AddParamDataTable(prmItems, "@FURIKOMISAKI_KBN", SqlDbType.SmallInt, intFurikomisakiKbn)
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' No row shows message E0028 before returning "", so the caller gets both a message
            ' and an empty name.
            If dt.Rows.Count = 0 Then
                cmsg.DispMsg("E0028", "", "送金ファイル名の取得", "", "", "", "")
                Return strSokinFileMei
            End If

            ' The query has no ORDER BY, so when several rows share the value, which one is taken
            ' is left to the database.
            dr = dt.Rows(0)

            ' DBNull is not Nothing, so a NULL path passes this test and converts to "".
            If Not dr.Item("SEND_FILE_PATH") Is Nothing Then
                strSokinFileMei = dr.Item("SEND_FILE_PATH").ToString
            End If

        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
        End Try

        Return strSokinFileMei

    End Function

    ''' <summary>
    ''' シーケンス番号取得
    ''' </summary>
    Public Shared Function GetSeqNum(ByVal strSeqName As String) As String
        ' Draws the next value from the named database sequence and returns it as text, or ""
        ' after a message when the name is rejected, no row comes back, or the query throws.
        Dim cmsg As New CommonMsg
        Dim dt As DataTable
        Dim dr As DataRow
        Dim strSeqNum As String = ""
        Dim strSQL As New System.Text.StringBuilder
        Try
            'シーケンス名の形式チェック
            If strSeqName Is Nothing OrElse Not Regex.IsMatch(strSeqName, "^[\w.\[\]]+$") Then
                cmsg.DispMsg("E0028", "", "シーケンス番号の取得", "", "", "", "")
                Return strSeqNum
            End If

            'SQL作成
            strSQL.Append("SELECT next value for " + strSeqName + " AS current_value ")

            'パラメーター設定
            Dim prmItems As DataTable

            ' The parameter table stays empty because the statement has no placeholders.
            prmItems = CreateParamDataTable()
            dt = GetDataTable(strSQL.ToString, prmItems) 'SQL実行

            If csLog4NetLvl.Equals("DEBUG") Then
                'デバッグログにSQL出力
                LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Info(mdlCommandTextWithParameters)
            End If

            ' No rows is reported with the same E0028 message used for a rejected name.
            If dt.Rows.Count.CompareTo(0) = 0 Then
                cmsg.DispMsg("E0028", "", "シーケンス番号の取得", "", "", "", "")
                Return strSeqNum
            End If

            dr = dt.Rows(0)

            ' The column is aliased current_value in the SQL above, and that alias is the name
            ' read here.
            If Not dr.Item("current_value") Is Nothing Then
                strSeqNum = dr.Item("current_value").ToString
            End If
        Catch ex As Exception
            System.Windows.Forms.MessageBox.Show(ex.Message)
            LogManager.GetLogger(MethodBase.GetCurrentMethod().Name).Error(ex.Message)
        End Try

        Return strSeqNum

    End Function



End Class
