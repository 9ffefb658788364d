' Builds one-row DataTables that carry values for NYUKIN header and detail writes and for
' reconciliation rows, and runs small SQL Server queries: totals of NYUKIN_GAKU, sibling T_NYUKINM
' and T_SURPLUS rows, a contract's latest KY_SEQ, a T_SURPLUS insert, plus a WMI lookup of the
' machine UUID. The builders stamp DFG = 0, the login user ID as creator and updater, one
' timestamp for create and update time, and a TIMEOUT string. The query methods then read row 0 of
' such a table, so a caller builds the table first and passes it along with a SqlCommand shared
' across the calls of one update. Every SELECT goes through CreateParamDataTable,
' AddParamDataTable and GetDataTable and filters on DFG = 0, so rows with any other DFG are
' ignored.
Imports System.Data.SqlClient
Imports System.Text
Imports System.Net.Mail
Imports System.Web
Imports System.Text.RegularExpressions
Imports System.Windows.Forms
Imports log4net
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Management
Imports System.Linq
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Partial Public Class Common


#Region "入金メインデータ作成"
    ''' <summary>
    ''' 入金メイン更新用パラメータ作成
    ''' </summary>
    ''' <param name="_NYUKIN_ID">入金ID(NEW専用)</param>
    ''' <param name="_NYUKIN_DATE">入金日</param>
    ''' <param name="_NYUKIN_GAKU">合計入金額</param>
    ''' <param name="_RCV_NO">@RCV連携No</param>
    ''' <param name="_SEIKYU_ID">請求ID</param>
    ''' <param name="_CREATEDATE">作成日時</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setNyukinPara(_NYUKIN_ID As Decimal, _NYUKIN_DATE As Date, _NYUKIN_GAKU As String, _RCV_NO As String, _SEIKYU_ID As Decimal, _CREATEDATE As Date _
                                 , _strTimeout As String _
                                 ) As DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Columns added without a type are String columns, so NYUKIN_ID, KINGAKU and SEIKYU_ID are
        ' held as text and readers must parse them back; only NYUKIN_DATE, CREATEDATE and
        ' UPDATETIME are typed Date.
        Dim pDt As Data.DataTable = New DataTable
        Dim pDr As Data.DataRow
        '引数
        pDt.Columns.Add("NYUKIN_ID")
        pDt.Columns.Add("NYUKIN_DATE", GetType(Date))
        pDt.Columns.Add("KINGAKU")
        pDt.Columns.Add("RCV_NO")
        pDt.Columns.Add("SEIKYU_ID")
        pDt.Columns.Add("DFG")
        pDt.Columns.Add("CREATEID")
        pDt.Columns.Add("CREATEDATE", GetType(Date))
        pDt.Columns.Add("UPDATEID")
        pDt.Columns.Add("UPDATETIME", GetType(Date))
        pDt.Columns.Add("TIMEOUT")

        pDr = pDt.NewRow()
        pDr("NYUKIN_ID") = _NYUKIN_ID
        pDr("NYUKIN_DATE") = _NYUKIN_DATE
        pDr("KINGAKU") = _NYUKIN_GAKU
        pDr("RCV_NO") = _RCV_NO
        pDr("SEIKYU_ID") = _SEIKYU_ID
        ' DFG 0 is the live-row value that every SELECT in this class filters on.
        pDr("DFG") = 0
        pDr("CREATEID") = sLoginInfo.LoginUserID
        pDr("CREATEDATE") = _CREATEDATE
        pDr("UPDATEID") = sLoginInfo.LoginUserID
        ' UPDATETIME reuses _CREATEDATE, so a new header's create and update stamps are equal, and
        ' both user columns take the current login.
        pDr("UPDATETIME") = _CREATEDATE
        ' TIMEOUT travels inside the row so the executor receives it with the data, the same way
        ' insSurplus reads TIMEOUT from row 0 of its input.
        pDr("TIMEOUT") = _strTimeout
        pDt.Rows.Add(pDr)

        ' The table always has exactly one row; consumers read Rows(0).
        Return pDt
    End Function
#End Region

#Region "入金明細データ作成"
    ''' <summary>
    ''' 入金明細更新用パラメータ作成
    ''' </summary>
    ''' <param name="_NYUKIN_ID">入金ID</param>
    ''' <param name="_NYUKIN_SEQ">入金明細SEQ</param>
    ''' <param name="_SEIKYU_ID">請求ID</param>
    ''' <param name="_SEIKYU_SEQ_NO">請求SEQ</param>
    ''' <param name="_NYUKIN_KBN">費目</param>
    ''' <param name="_NYUKIN_GAKU">入金額</param>
    ''' <param name="_SURPLUS_ID">余剰金ID</param>
    ''' <param name="_CREATEDATE">作成日時</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function setNyukinmPara(_NYUKIN_ID As Decimal, _NYUKIN_SEQ As Integer, _SEIKYU_ID As Decimal, _SEIKYU_SEQ_NO As Integer _
                                   , _NYUKIN_KBN As String, _NYUKIN_GAKU As String, _SURPLUS_ID As String _
                                   , _CREATEDATE As Date, _strTimeout As String) As DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        ' Column names differ from setNyukinmUpPara: here the amount is KINGAKU and the sequence
        ' is NYUKIN_SEQ, there they are NYUKIN_GAKU and SEQ_NO, and only this builder carries
        ' SURPLUS_ID. getNyukinCount reads NYUKIN_ID and NYUKIN_SEQ from row 0, so a table from
        ' this builder fits it and one from setNyukinmUpPara does not.
        Dim pDt As Data.DataTable = New DataTable
        Dim pDr As Data.DataRow
        '引数
        pDt.Columns.Add("NYUKIN_ID")
        pDt.Columns.Add("NYUKIN_SEQ")
        pDt.Columns.Add("SEIKYU_ID")
        pDt.Columns.Add("SEIKYU_SEQ_NO")
        pDt.Columns.Add("NYUKIN_KBN")
        pDt.Columns.Add("KINGAKU")
        pDt.Columns.Add("SURPLUS_ID")
        pDt.Columns.Add("DFG")
        pDt.Columns.Add("CREATEID")
        pDt.Columns.Add("CREATEDATE", GetType(Date))
        pDt.Columns.Add("UPDATEID")
        pDt.Columns.Add("UPDATETIME", GetType(Date))
        pDt.Columns.Add("TIMEOUT")


        pDr = pDt.NewRow()
        pDr("NYUKIN_ID") = _NYUKIN_ID
        pDr("NYUKIN_SEQ") = _NYUKIN_SEQ
        pDr("SEIKYU_ID") = _SEIKYU_ID
        pDr("SEIKYU_SEQ_NO") = _SEIKYU_SEQ_NO
        pDr("NYUKIN_KBN") = _NYUKIN_KBN
        pDr("KINGAKU") = _NYUKIN_GAKU
        ' _SURPLUS_ID is a String and is stored as given, including an empty string.
        pDr("SURPLUS_ID") = _SURPLUS_ID
        pDr("DFG") = 0
        pDr("CREATEID") = sLoginInfo.LoginUserID
        pDr("CREATEDATE") = _CREATEDATE
        pDr("UPDATEID") = sLoginInfo.LoginUserID
        pDr("UPDATETIME") = _CREATEDATE
        pDr("TIMEOUT") = _strTimeout

        pDt.Rows.Add(pDr)

        Return pDt
    End Function

    ''' <summary>
    ''' 入金明細更新用パラメータ作成
    ''' </summary>
    ''' <param name="_NYUKIN_ID">入金ID</param>
    ''' <param name="_SEQ_NO">入金明細SEQ</param>
    ''' <param name="_SEIKYU_ID">請求ID</param>
    ''' <param name="_SEIKYU_SEQ_NO">請求SEQ</param>
    ''' <param name="_NYUKIN_KBN">費目</param>
    ''' <param name="_NYUKIN_GAKU">入金額</param>
    ''' <param name="_CREATEDATE">作成日時</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function setNyukinmUpPara(_NYUKIN_ID As Decimal, _SEQ_NO As Integer, _SEIKYU_ID As Decimal, _SEIKYU_SEQ_NO As Integer _
                                   , _NYUKIN_KBN As String, _NYUKIN_GAKU As String _
                                   , _CREATEDATE As Date, _strTimeout As String) As DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)
        Dim pDt As Data.DataTable = New DataTable
        Dim pDr As Data.DataRow
        '引数
        pDt.Columns.Add("NYUKIN_ID")
        pDt.Columns.Add("SEQ_NO")
        pDt.Columns.Add("SEIKYU_ID")
        pDt.Columns.Add("SEIKYU_SEQ_NO")
        pDt.Columns.Add("NYUKIN_KBN")
        ' The amount goes under NYUKIN_GAKU, not KINGAKU, so code reading this table must use this
        ' name.
        pDt.Columns.Add("NYUKIN_GAKU")
        pDt.Columns.Add("DFG")
        pDt.Columns.Add("CREATEID")
        pDt.Columns.Add("CREATEDATE", GetType(Date))
        pDt.Columns.Add("UPDATEID")
        pDt.Columns.Add("UPDATETIME", GetType(Date))
        pDt.Columns.Add("TIMEOUT")

        pDr = pDt.NewRow()
        pDr("NYUKIN_ID") = _NYUKIN_ID
        pDr("SEQ_NO") = _SEQ_NO
        pDr("SEIKYU_ID") = _SEIKYU_ID
        pDr("SEIKYU_SEQ_NO") = _SEIKYU_SEQ_NO
        pDr("NYUKIN_KBN") = _NYUKIN_KBN
        pDr("NYUKIN_GAKU") = _NYUKIN_GAKU
        pDr("DFG") = 0
        pDr("CREATEID") = sLoginInfo.LoginUserID
        pDr("CREATEDATE") = _CREATEDATE
        pDr("UPDATEID") = sLoginInfo.LoginUserID
        pDr("UPDATETIME") = _CREATEDATE
        pDr("TIMEOUT") = _strTimeout
        pDt.Rows.Add(pDr)

        Return pDt
    End Function
#End Region

#Region "消込メインデータ更新"
    ''' <summary>
    ''' 消込メイン更新用パラメータ作成
    ''' </summary>
    ''' <param name="_pDr">マスタの一致データ</param>
    ''' <param name="intMode">1:一括消込/-1:一括取消/2:個別消込/-2 個別取消/3 余剰金消込/-3 余剰金取消</param>
    ''' <returns></returns>
    Private Function setParame(_pDr As DataRow, _createDate As Date, _strTimeout As String, intMode As Integer) As DataTable
        ' Unlike the other builders, KINGAKU, NYUKIN_GAKU, KYS_ID and the audit columns are typed,
        ' so each assignment converts the value and one that cannot convert throws at assignment.
        Dim pDt As Data.DataTable = New DataTable
        Dim pDr As Data.DataRow

        pDt.Columns.Add("SEIKYU_ID")
        pDt.Columns.Add("SEIKYU_SEQ_NO")
        pDt.Columns.Add("KINGAKU", GetType(Decimal))
        pDt.Columns.Add("NYUKIN_ID")
        pDt.Columns.Add("NYUKIN_SEQ")
        pDt.Columns.Add("NYUKIN_GAKU", GetType(Decimal))
        pDt.Columns.Add("NYUKIN_KBN")
        pDt.Columns.Add("KYS_ID", GetType(Integer))
        pDt.Columns.Add("CREATEID", GetType(String))
        pDt.Columns.Add("CREATEDATE", GetType(Date))
        pDt.Columns.Add("UPDATEID", GetType(String))
        pDt.Columns.Add("UPDATETIME", GetType(Date))
        pDt.Columns.Add("TIMEOUT", GetType(String))
        pDr = pDt.NewRow

        pDr("SEIKYU_ID") = _pDr("SEIKYU_ID")
        pDr("SEIKYU_SEQ_NO") = _pDr("SEIKYU_SEQ_NO")
        ' Mode 3 turns the source payment into a negative amount: NYUKIN_GAKU 5000 gives KINGAKU
        ' -5000, NYUKIN_GAKU 0 and an empty NYUKIN_KBN. Every other intMode value, the negative
        ' cancel modes included, copies KINGAKU, NYUKIN_GAKU and NYUKIN_KBN unchanged.
        If intMode = 3 Then
            pDr("KINGAKU") = -(_pDr("NYUKIN_GAKU"))
            pDr("NYUKIN_GAKU") = 0
            pDr("NYUKIN_KBN") = ""
        Else
            pDr("KINGAKU") = _pDr("KINGAKU")
            pDr("NYUKIN_GAKU") = _pDr("NYUKIN_GAKU")
            pDr("NYUKIN_KBN") = _pDr("NYUKIN_KBN")
        End If
        pDr("NYUKIN_ID") = _pDr("NYUKIN_ID")
        pDr("NYUKIN_SEQ") = _pDr("NYUKIN_SEQ")
        ' KYS_ID takes the source's SEIKYUSAKI_ID, so _pDr must have that column as well as
        ' SEIKYU_ID, SEIKYU_SEQ_NO, NYUKIN_ID and NYUKIN_SEQ; a missing column throws.
        pDr("KYS_ID") = _pDr("SEIKYUSAKI_ID")
        pDr("CREATEID") = sLoginInfo.LoginUserID
        pDr("CREATEDATE") = _createDate
        pDr("UPDATEID") = sLoginInfo.LoginUserID
        pDr("UPDATETIME") = _createDate
        pDr("TIMEOUT") = _strTimeout
        pDt.Rows.Add(pDr)

        Return pDt
    End Function

#End Region

#Region "同じ入金IDの入金明細行数検索"
    ''' <summary>
    ''' 同じ入金IDの入金明細行数検索
    ''' </summary>
    ''' <param name="_pDt"></param>
    ''' <returns></returns>
    Public Function getNyukinCount(command As SqlCommand, _pDt As DataTable) As DataTable
        Dim pDtRet As New DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            ' Lists the other live detail rows under the same NYUKIN_ID by excluding the input's
            ' own sequence: with details 1, 2 and 3 and NYUKIN_SEQ 2, rows 1 and 3 come back. An
            ' empty result means the given detail is the last live one under its header.
            Dim strSQL As StringBuilder = New StringBuilder
            strSQL.Append("SELECT  ")
            strSQL.Append(" NYUKIN_ID, ")
            strSQL.Append(" SEQ_NO ")
            strSQL.Append(" FROM T_NYUKINM ")
            strSQL.Append("WHERE NYUKIN_ID = @NYUKIN_ID ")
            strSQL.Append("  AND SEQ_NO <> @SEQ_NO ")
            strSQL.Append("  AND DFG = " & 0 & " ")
            Dim pDtSql As DataTable = CreateParamDataTable()
            AddParamDataTable(pDtSql, "@NYUKIN_ID", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_ID").ToString)
            ' The input's NYUKIN_SEQ column is compared against T_NYUKINM.SEQ_NO.
            AddParamDataTable(pDtSql, "@SEQ_NO", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_SEQ").ToString)
            pDtRet = GetDataTable(command, strSQL.ToString(), pDtSql)
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            ' The message box blocks until dismissed, then the bare Throw rethrows the same
            ' exception with its stack trace kept.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Throw
        End Try

        ' On a query error the exception reaches the caller after the message box, so an empty
        ' table always means "no other details".
        Return pDtRet
    End Function
#End Region

#Region "請求メインの入金額取得"
    ''' <summary>
    ''' 請求メインの入金額取得
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <param name="_SEIKYU_ID">請求PK</param>
    ''' <returns></returns>
    Public Function getSeikyuNyukinGaku(command As SqlCommand, _SEIKYU_ID As Decimal) As Decimal
        Dim pDtRet As New DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSQL As StringBuilder = New StringBuilder
            strSQL.Append("SELECT  ")
            ' SUM without GROUP BY always yields one row, and ISNULL turns the empty-set NULL into
            ' 0. So live rows of 1000 and 2000 plus a DFG-deleted 500 give 3000, and a SEIKYU_ID
            ' with no live T_SEIKYUM rows gives 0.
            strSQL.Append(" ISNULL(SUM(NYUKIN_GAKU),0) AS NYUKIN_GAKU ")
            strSQL.Append(" FROM T_SEIKYUM ")
            strSQL.Append("WHERE SEIKYU_ID = @SEIKYU_ID ")
            strSQL.Append("  AND DFG = " & 0 & " ")
            Dim pDtSql As DataTable = CreateParamDataTable()
            AddParamDataTable(pDtSql, "@SEIKYU_ID", SqlDbType.Decimal, _SEIKYU_ID)
            pDtRet = GetDataTable(command, strSQL.ToString(), pDtSql)
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try
        ' Rows(0) is the single aggregate row; Decimal.Parse reads its value back through its text
        ' form.
        Return Decimal.Parse(pDtRet.Rows(0)("NYUKIN_GAKU"))
    End Function
#End Region

#Region "入金メインの入金額取得"
    ''' <summary>
    ''' 入金メインの入金額取得
    ''' </summary>
    ''' <param name="command">データベースコマンド</param>
    ''' <param name="_NYUKIN_ID">入金PK</param>
    ''' <returns></returns>
    Public Function getNyukinGaku(command As SqlCommand, _NYUKIN_ID As Decimal) As Decimal
        Dim pDtRet As New DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSQL As StringBuilder = New StringBuilder
            strSQL.Append("SELECT  ")
            ' Same aggregate as getSeikyuNyukinGaku but over the T_NYUKINM details of one
            ' NYUKIN_ID, giving the header's live detail total, or 0 when none remain.
            strSQL.Append(" ISNULL(SUM(NYUKIN_GAKU),0) AS NYUKIN_GAKU ")
            strSQL.Append(" FROM T_NYUKINM ")
            strSQL.Append("WHERE NYUKIN_ID = @NYUKIN_ID ")
            strSQL.Append("  AND DFG = " & 0 & " ")
            Dim pDtSql As DataTable = CreateParamDataTable()
            AddParamDataTable(pDtSql, "@NYUKIN_ID", SqlDbType.Decimal, _NYUKIN_ID)
            pDtRet = GetDataTable(command, strSQL.ToString(), pDtSql)
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try
        Return Decimal.Parse(pDtRet.Rows(0)("NYUKIN_GAKU"))
    End Function
#End Region

#Region "契約明細チェック"
    ''' <summary>
    ''' 契約明細チェック 
    ''' </summary>
    ''' <param name="_keiyakuid">契約ID</param>
    ''' <param name="_ky_seq">契約SEQ</param>
    ''' <returns></returns>
    ''' <remarks>False 不一致 True 一致</remarks>
    Public Function chkKeiyaku(_keiyakuid As String, _ky_seq As String, Optional command As SqlCommand = Nothing) As Boolean
        '***************************************************************************
        'メソッド名     : chkKeiyaku
        'メソッド機能   : 契約明細チェック
        '引数           : 
        '   _keiyakuid     :契約ID
        '　 _ky_seq        :契約SEQ
        '戻り値         : 
        '***************************************************************************

        Dim pDtRet As New DataTable
        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSQL As StringBuilder = New StringBuilder
            ' Takes the highest KY_SEQ among the contract's live T_KEIYAKU rows and compares it
            ' with _ky_seq, so True means the caller holds the latest sequence: with rows 1, 2 and
            ' 3, "3" gives True and "2" gives False.
            strSQL.Append("SELECT  ")
            strSQL.Append(" KEIYAKU_ID, ")
            strSQL.Append(" MAX(KY_SEQ) AS KY_SEQ ")
            strSQL.Append(" FROM T_KEIYAKU ")
            ' With a command, UPDLOCK keeps an update lock on the matching rows until the
            ' command's transaction ends, and NOWAIT makes SQL Server raise a lock error at once,
            ' rather than wait, when another session already holds a conflicting lock.
            If Not IsNothing(command) Then
                '更新系処理の場合
                strSQL.Append(" WITH(UPDLOCK, NOWAIT) ")
            End If
            strSQL.Append("WHERE T_KEIYAKU.KEIYAKU_ID = @KEIYAKU_ID ")
            strSQL.Append("  AND T_KEIYAKU.DFG = " & 0 & " ")
            strSQL.Append("GROUP BY KEIYAKU_ID ")
            Dim pDtSql As DataTable = CreateParamDataTable()
            ' Decimal.Parse and Integer.Parse throw on non-numeric input before any query runs,
            ' and the catch below handles that like a query failure.
            AddParamDataTable(pDtSql, "@KEIYAKU_ID", SqlDbType.Decimal, Decimal.Parse(_keiyakuid))
            AddParamDataTable(pDtSql, "@KY_SEQ", SqlDbType.Int, Integer.Parse(_ky_seq))

            If Not IsNothing(command) Then
                '更新系処理の場合
                pDtRet = GetDataTable(command, strSQL.ToString(), pDtSql)
            Else
                ' Without a command, the overload that takes no command is used and no lock hint
                ' is in the SQL.
                pDtRet = GetDataTable(strSQL.ToString(), pDtSql)
            End If
            log.Info(mdlCommandTextWithParameters)
            ' The match is done on text, so _ky_seq must equal the stored number's string form
            ' exactly: "03" does not match 3. With no live rows for the contract, Rows(0) throws.
            If pDtRet.Rows(0)("KY_SEQ").ToString.Equals(_ky_seq) Then Return True
            Return False

        Catch ex As Exception
            ' After the catch the function runs off its end and returns False, the Boolean
            ' default, so a parse error, a missing contract and a NOWAIT lock conflict all come
            ' back as False after the message box.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try
    End Function
#End Region

#Region "T_SURPLUS"

    ''' <summary>
    ''' 同じ入金IDの入金明細行数検索
    ''' </summary>
    ''' <param name="_pDt"></param>
    ''' <returns></returns>
    Public Function getSurplusCount(command As SqlCommand, _pDt As DataTable) As DataTable
        Dim pDtRet As New DataTable

        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            Dim strSQL As StringBuilder = New StringBuilder
            ' Lists live T_SURPLUS rows tied to the NYUKIN_ID in row 0 of _pDt. Only NYUKIN_ID is
            ' read, and every builder in this class has that column.
            strSQL.Append("SELECT  ")
            strSQL.Append(" SURPLUS_ID, ")
            strSQL.Append(" SEQ_NO ")
            strSQL.Append(" FROM T_SURPLUS ")
            strSQL.Append("WHERE NYUKIN_ID = @NYUKIN_ID ")
            strSQL.Append("  AND DFG = " & 0 & " ")
            Dim pDtSql As DataTable = CreateParamDataTable()
            AddParamDataTable(pDtSql, "@NYUKIN_ID", SqlDbType.Decimal, _pDt.Rows(0)("NYUKIN_ID").ToString)
            pDtRet = GetDataTable(command, strSQL.ToString(), pDtSql)
            log.Info(mdlCommandTextWithParameters)
        Catch ex As Exception
            ' Unlike getNyukinCount, the exception is not rethrown, so the caller gets the empty
            ' table and cannot tell a failed query from no rows.
            MessageBox.Show(ex.Message.ToString)
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
        End Try

        Return pDtRet
    End Function

    ''' <summary>
    ''' T_SURPLUS更新用パラメータ作成
    ''' </summary>
    ''' <param name="command"></param>
    ''' <param name="_pDt">更新・追加用PARAMデータテーブル</param>
    ''' <returns></returns>
    Public Function insSurplus(command As SqlCommand, _pDt As DataTable) As Boolean
        'ログ出力開始（関数名）
        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            '実際のDB追加処理
            Dim strSQL As StringBuilder = New StringBuilder
            ' Inserts one T_SURPLUS row from row 0 of _pDt. That row must have SURPLUS_DATE,
            ' NYUKIN_ITEM, NYUKIN_KBN, SURPLUS_GAKU, SURPLUS_TARGET, SURPLUS_TARGET_ID, BUKKEN_ID,
            ' ROOM_ID, KEIYAKU_ID, KY_SEQ, SURPLUS_TANTO_ID, BIKO, NYUKIN_ID, CREATEDATE,
            ' UPDATETIME and TIMEOUT columns.
            strSQL.Append("INSERT INTO T_SURPLUS ")
            strSQL.Append("(SURPLUS_ID")
            strSQL.Append(",SURPLUS_DATE")
            strSQL.Append(",NYUKIN_ITEM")
            strSQL.Append(",NYUKIN_KBN")
            strSQL.Append(",SURPLUS_GAKU")
            strSQL.Append(",SURPLUS_TARGET")
            strSQL.Append(",SURPLUS_TARGET_ID")
            strSQL.Append(",BUKKEN_ID")
            strSQL.Append(",ROOM_ID")
            strSQL.Append(",KEIYAKU_ID")
            strSQL.Append(",KY_SEQ")
            strSQL.Append(",SURPLUS_TANTO_ID")
            strSQL.Append(",BIKO")
            strSQL.Append(",NYUKIN_ID")
            strSQL.Append(",CREATEID")
            strSQL.Append(",CREATEDATE")
            strSQL.Append(",UPDATEID")
            strSQL.Append(",UPDATETIME")
            strSQL.Append(" ) VALUES ")
            strSQL.Append("(@SURPLUS_ID")
            strSQL.Append(",@SURPLUS_DATE")
            strSQL.Append(",@NYUKIN_ITEM")
            strSQL.Append(",@NYUKIN_KBN")
            strSQL.Append(",@SURPLUS_GAKU")
            strSQL.Append(",@SURPLUS_TARGET")
            strSQL.Append(",@SURPLUS_TARGET_ID")
            strSQL.Append(",@BUKKEN_ID")
            strSQL.Append(",@ROOM_ID")
            strSQL.Append(",@KEIYAKU_ID")
            strSQL.Append(",@KY_SEQ")
            strSQL.Append(",@SURPLUS_TANTO_ID")
            strSQL.Append(",@BIKO")
            strSQL.Append(",@NYUKIN_ID")
            strSQL.Append(",@CREATEID")
            strSQL.Append(",@CREATEDATE")
            strSQL.Append(",@UPDATEID")
            strSQL.Append(",@UPDATETIME")
            strSQL.Append(" ) ")

            Dim pDtSql As DataTable = CreateParamDataTable()
            ' The new key comes from getSurplusSeq on the same command before the insert runs; an
            ' exception there lands in the catch and yields False.
            AddParamDataTable(pDtSql, "@SURPLUS_ID", SqlDbType.Decimal, getSurplusSeq(command))
            ' Each cell is parsed before binding, so a blank or non-numeric value throws here, and
            ' the catch returns False before any insert is sent.
            AddParamDataTable(pDtSql, "@SURPLUS_DATE", SqlDbType.DateTime, Date.Parse(_pDt.Rows(0)("SURPLUS_DATE")))
            AddParamDataTable(pDtSql, "@NYUKIN_ITEM", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("NYUKIN_ITEM")))
            AddParamDataTable(pDtSql, "@NYUKIN_KBN", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("NYUKIN_KBN")))
            AddParamDataTable(pDtSql, "@SURPLUS_GAKU", SqlDbType.Decimal, Decimal.Parse(_pDt.Rows(0)("SURPLUS_GAKU")))
            AddParamDataTable(pDtSql, "@SURPLUS_TARGET", SqlDbType.SmallInt, Decimal.Parse(_pDt.Rows(0)("SURPLUS_TARGET")))
            AddParamDataTable(pDtSql, "@SURPLUS_TARGET_ID", SqlDbType.Int, Decimal.Parse(_pDt.Rows(0)("SURPLUS_TARGET_ID")))
            AddParamDataTable(pDtSql, "@BUKKEN_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("BUKKEN_ID")))
            AddParamDataTable(pDtSql, "@ROOM_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("ROOM_ID")))
            AddParamDataTable(pDtSql, "@KEIYAKU_ID", SqlDbType.Int, Integer.Parse(_pDt.Rows(0)("KEIYAKU_ID")))
            AddParamDataTable(pDtSql, "@KY_SEQ", SqlDbType.SmallInt, Integer.Parse(_pDt.Rows(0)("KY_SEQ")))
            AddParamDataTable(pDtSql, "@SURPLUS_TANTO_ID", SqlDbType.VarChar, _pDt.Rows(0)("SURPLUS_TANTO_ID"))
            AddParamDataTable(pDtSql, "@BIKO", SqlDbType.NVarChar, _pDt.Rows(0)("BIKO"))
            AddParamDataTable(pDtSql, "@NYUKIN_ID", SqlDbType.Int, _pDt.Rows(0)("NYUKIN_ID"))
            ' CREATEID and UPDATEID come from the current login, not from _pDt, while both
            ' timestamps come from the table.
            AddParamDataTable(pDtSql, "@CREATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(pDtSql, "@CREATEDATE", SqlDbType.DateTime2, _pDt.Rows(0)("CREATEDATE"))
            AddParamDataTable(pDtSql, "@UPDATEID", SqlDbType.VarChar, sLoginInfo.LoginUserID)
            AddParamDataTable(pDtSql, "@UPDATETIME", SqlDbType.DateTime2, _pDt.Rows(0)("UPDATETIME"))
            ' The row's TIMEOUT goes to ExecSqlCommand; a False result from it is logged and
            ' returned as False.
            If Not ExecSqlCommand(command, strSQL.ToString(), pDtSql, _pDt.Rows(0)("TIMEOUT")) Then
                log.Info(mdlCommandTextWithParameters)
                Return False
            End If
            log.Info(mdlCommandTextWithParameters)
            Return True

        Catch ex As Exception
            ' Failures here are only logged, with no message box, so the caller must check the
            ' Boolean result.
            log.Error(ex.Message)
            log.Error(ex.StackTrace)
            Return False
        End Try

    End Function

#End Region

#Region "端末ID取得"
    ''' <summary>
    ''' 端末ID（コンピュータのUUID）を取得する
    ''' </summary>
    ''' <returns>WMI Win32_ComputerSystemProduct の UUID。取得できない場合は空文字</returns>
    ''' <remarks>呼び出し元は空文字を「端末IDの取得」失敗として扱う</remarks>
    Public Function GetUUID() As String

        Dim log As ILog = LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod.Name)

        Try
            ' Asks WMI for the product UUID and returns the first instance's value; when there is
            ' no instance the loop never runs and the empty string is returned.
            Using searcher As New ManagementObjectSearcher("SELECT UUID FROM Win32_ComputerSystemProduct")
                For Each mo As ManagementObject In searcher.Get()
                    ' Returning inside For Each still leaves the Using block, so the searcher is
                    ' disposed on this path too.
                    Return mo("UUID").ToString()
                Next
            End Using
            Return String.Empty

        Catch ex As Exception
            ' Any failure, including a UUID property with no value whose ToString throws, is
            ' logged, and the caller receives the empty string.
            log.Error(ex.Message & " " & ex.StackTrace)
            Return String.Empty
        End Try

    End Function
#End Region

End Class
