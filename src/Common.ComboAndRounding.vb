' Fills combo boxes with id and Name pairs, and provides two decimal rounding helpers. Each SetCmb
' method builds a two-column DataTable whose columns are named id and Name, and some of them start
' it with an empty row. It fills the table from a SQL query run through CommonMdl.GetDataTable or
' from a fixed string array, then sets the table as the control's DataSource with ValueMember and
' DisplayMember pointing at those columns. The control parameter is typed Object, so these
' property assignments are late-bound and resolved at run time against whatever control is passed.
' Errors inside each Try block are caught and logged, and the control is then bound to whatever
' rows were already added. Calculation holds instance methods that scale a value by a power of
' ten, round it to a whole number, and scale it back.
Option Explicit On
Option Infer Off

Imports System
Imports System.Collections.Generic
Imports System.Data
Imports System.Data.SqlTypes
Imports System.Linq
Imports System.Text
Imports System.Text.RegularExpressions
Imports System.Runtime.CompilerServices
Imports System.Security.Cryptography
Imports System.Windows.Forms

''' <summary>
''' 共通クラス
''' </summary>
Partial Public Class Common

    '''********************************************************************************
    ''' <summary>
    ''' コンボボックス設定クラス
    ''' </summary>
    ''' <creation>2023/08/31</creation>
    '''********************************************************************************
    Partial Public Class SetComboBox

        ''' <summary>
        ''' セットコンボボックス（入金項目名）
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        ''' <param name="blnBlank">空白設定</param>
        ''' <param name="lstSettei">利用設定（システム設定ファイル参照）</param>
        ''' <param name="lstClass">分類（システム設定ファイル参照）</param>
        ''' <param name="blnSign">符号</param>
        Public Shared Function SetCmbNyukinkoumoku(ByVal objCmb As Object, ByVal blnBlank As Boolean, ByVal lstSettei As List(Of Integer), ByVal lstClass As List(Of Integer), Optional ByVal blnSign As Boolean = False) As Boolean
            Dim dtKoumoku As DataTable
            Dim drKoumoku As DataRow
            Dim sql As New StringBuilder
            Dim sqlWhere As New StringBuilder
            Dim objCmbSrc As DataTable

            '条件作成
            '利用設定
            For index As Integer = 0 To lstSettei.Count - 1
                'WHERE句の組み立て
                If index = 0 Then
                    ' Builds an IN list from the usage settings, so {1, 2} produces " AND
                    ' SETTEI_KBN IN (1,2" and the closing parenthesis is added after the loop; the
                    ' values are concatenated as integers directly into the SQL text.
                    sqlWhere.Append(" AND SETTEI_KBN IN (" & lstSettei(index) & "")
                Else
                    sqlWhere.Append("," & lstSettei(index) & "")
                End If
            Next
            ' At this point sqlWhere holds only the usage-setting text, so a non-empty builder
            ' means the IN list was opened and must be closed; an empty lstSettei adds no
            ' SETTEI_KBN condition at all.
            If sqlWhere.Length > 0 Then
                sqlWhere.Append(")")
            End If

            '分類
            If blnSign Then   '符号が有りの場合
                ' With blnSign set, only the first element of lstClass is used, as a lower bound:
                ' {2, 5} gives " AND CLASS_KBN >= 2". The list must then hold at least one
                ' element, and because this runs before the Try, an empty list raises an exception
                ' to the caller.
                sqlWhere.Append(" AND CLASS_KBN >= " & lstClass(0) & "")
            Else
                ' Without blnSign, every class value goes into an IN list built the same way as
                ' the usage-setting list; an empty lstClass leaves the class unfiltered.
                For index As Integer = 0 To lstClass.Count - 1
                    'WHERE句の組み立て
                    If index = 0 Then
                        sqlWhere.Append(" AND CLASS_KBN IN (" & lstClass(index) & "")
                    Else
                        sqlWhere.Append("," & lstClass(index) & "")
                    End If
                Next
                If lstClass.Count > 0 Then
                    sqlWhere.Append(")")
                End If
            End If

            ' The result table is created before the query so that the control can still be bound,
            ' with at most the blank row, if the query fails.
            objCmbSrc = New DataTable
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            With objCmbSrc
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
                ' The blank row has an empty string as its id, so the user can select no value; it
                ' is always first because it is added before any data rows.
                If blnBlank Then
                    .Rows.Add("", "")
                End If
            End With
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません

            Try
                '入金項目名情報取得
                sql.Append("SELECT NYUKIN_ITEM,NYUKIN_ITEM_MEI")
                sql.Append(" FROM M_NYUKIN_ITEM ")
                ' The fixed DFG = 0 term leads the WHERE clause, which is why every condition in
                ' sqlWhere begins with AND.
                sql.Append(" WHERE DFG = " & 0)
                sql.Append(sqlWhere)
                sql.Append(" ORDER BY NYUKIN_ITEM ")

                ' CommonMdl.GetDataTable runs the SQL text and returns the rows iterated below,
                ' which are sorted by item code.
                dtKoumoku = CommonMdl.GetDataTable(sql.ToString)

                '取得データ設定
                For Each drKoumoku In dtKoumoku.Rows
                    ' The item code is converted to a string for the id column, while the name is
                    ' stored exactly as returned.
                    objCmbSrc.Rows.Add(drKoumoku.Item("NYUKIN_ITEM").ToString, drKoumoku.Item("NYUKIN_ITEM_MEI"))
                Next

            Catch ex As Exception
                ' Only the exception message is logged, under a logger named after the current
                ' method; execution then continues to the binding below.
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtKoumoku = Nothing
                drKoumoku = Nothing
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            ' ValueMember and DisplayMember must match the column names created above and are set
            ' after DataSource; renaming either column without changing these strings breaks the
            ' binding.
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
            ' ValueComboBoxCell.Bind receives the same control after its data source and members
            ' are set; this is the only method here that calls it.
            ValueComboBoxCell.Bind(objCmb)
        End Function

        ''' <summary>
        ''' セットコンボボックス(分類)
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        ''' <param name="blnBlank">空白設定</param>
        ''' <param name="intSetteiKbn">利用設定</param>
        Public Shared Function SetCmbClassKbn(ByVal objCmb As Object, ByVal blnBlank As Boolean, ByVal intSetteiKbn As Integer,
                                              Optional sysNyukinItems As String = "") As Boolean
            Dim dtKbn As DataTable
            Dim drKbn As DataRow
            Dim sql As New StringBuilder
            Dim objCmbSrc As DataTable

            objCmbSrc = New DataTable
            With objCmbSrc
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
                If blnBlank Then
                    .Rows.Add("", "")
                End If
            End With

            Try
                ' DISTINCT collapses the many items that share one class into a single entry per
                ' class code.
                sql.Append("SELECT DISTINCT a.CLASS_KBN, b.KBN_MEI AS CLASS_KBN_MEI")
                sql.Append(" FROM M_NYUKIN_ITEM a")
                ' The LEFT JOIN keeps class codes that have no matching name row for the fixed
                ' KBN_KIND value; such entries get a null name.
                sql.Append("      LEFT JOIN (SELECT KBN_CD, KBN_MEI FROM M_KBN WHERE KBN_KIND = " & 64 & ") b ON a.CLASS_KBN = b.KBN_CD")
                sql.Append(" WHERE a.DFG = " & 0)
                ' Only a single usage setting is matched here, whereas SetCmbNyukinkoumoku accepts
                ' a list.
                sql.Append("   AND a.SETTEI_KBN = " & intSetteiKbn & "")
                ' sysNyukinItems is inserted as raw SQL, so it must already be a comma-separated
                ' list of item codes: "1,2" gives NOT IN (1,2). An empty or omitted value leaves
                ' the items unfiltered.
                If Not String.IsNullOrEmpty(sysNyukinItems) Then
                    sql.Append("   AND a.NYUKIN_ITEM NOT IN (" & sysNyukinItems & ")")
                End If
                sql.Append(" ORDER BY a.CLASS_KBN")

                dtKbn = CommonMdl.GetDataTable(sql.ToString)
                '取得データ設定
                For Each drKbn In dtKbn.Rows
                    objCmbSrc.Rows.Add(drKbn.Item("CLASS_KBN").ToString(), drKbn.Item("CLASS_KBN_MEI"))
                Next

            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dtKbn = Nothing
                drKbn = Nothing
            End Try

            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 権限のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        ''' <param name="blnBlank">空白設定</param>
        Public Shared Function SetCmbKengen(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean
            Dim dt As DataTable
            Dim dr As DataRow
            Dim sql As New StringBuilder
            Dim objCmbSrc As DataTable

            objCmbSrc = New DataTable
            With objCmbSrc
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
                If blnBlank Then
                    .Rows.Add("", "")
                End If
            End With

            Try
                '権限情報の取得
                sql.Append("SELECT A.ROLE_ID, A.ROLE_MEI ")
                sql.Append(" FROM ")
                sql.Append(" (SELECT B.ROLE_ID, B.ROLE_MEI FROM M_ROLE B ")
                sql.Append("   WHERE B.DFG = 0 ")
                ' Grouping in the subquery reduces the rows to one per role ID and name pair
                ' before sorting.
                sql.Append("   GROUP BY B.ROLE_ID, B.ROLE_MEI) A")
                sql.Append(" ORDER BY A.ROLE_ID ")
                dt = CommonMdl.GetDataTable(sql.ToString)
                '取得データ設定
                For Each dr In dt.Rows
                    ' The role ID keeps its database type instead of being converted to a string,
                    ' so the control's selected value carries that type.
                    objCmbSrc.Rows.Add(dr.Item("ROLE_ID"), dr.Item("ROLE_MEI").ToString)
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dt = Nothing
                dr = Nothing
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 都道府県のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        ''' <param name="blnBlank">空白設定</param>
        Public Shared Function SetCmbPREF(ByVal objCmb As Object, ByVal blnBlank As Boolean) As Boolean
            Dim dt As DataTable
            Dim dr As DataRow
            Dim sql As New StringBuilder
            Dim objCmbSrc As DataTable

            objCmbSrc = New DataTable
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            With objCmbSrc
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
                If blnBlank Then
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                    .Rows.Add("", "")
                End If
            End With
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません

            Try
                '都道府県の取得
                sql.Append("SELECT A.PREF_CD, A.PREF ")
                sql.Append(" FROM ")
                sql.Append(" (SELECT B.PREF_CD, B.PREF FROM M_POSTAL B ")
                sql.Append("   WHERE B.DISUSE_FLG = 0 ")
                ' Grouping collapses the many postal rows of each prefecture into one row per code
                ' and name.
                sql.Append("   GROUP BY B.PREF_CD, B.PREF) A")
                ' Converting the code to int sorts numerically, so "10" follows "9" instead of
                ' "1"; this requires every grouped code to be numeric text.
                sql.Append(" ORDER BY CONVERT(int,A.PREF_CD) ")
                dt = CommonMdl.GetDataTable(sql.ToString)
                '取得データ設定
                For Each dr In dt.Rows
                    ' The prefecture code is stored exactly as returned from the database, while
                    ' the name is converted to a string.
                    objCmbSrc.Rows.Add(dr.Item("PREF_CD"), dr.Item("PREF").ToString)
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            Finally
                dt = Nothing
                dr = Nothing
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 敬称のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbKeisho(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            ' The order of the fixed array determines the ids assigned below.
            Dim myArray() As String = {"様", "御中"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            End With

#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            Try
                For ln As Integer = 0 To myArray.Length - 1
                    ' Ids start at 1 here, so the first entry gets id 1 and the second gets id 2;
                    ' no blank row is added.
                    objCmbSrc.Rows.Add(ln + 1, myArray(ln).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 検索対象のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbKensakuTaisho(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            Dim myArray() As String = {"全契約", "契約中", "更新予定", "解約"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            End With

            Try
                For ln As Integer = 0 To myArray.Length - 1
                    ' Ids follow array position starting at 0, so the first entry has id 0 and the
                    ' fourth has id 3; no blank row is added.
                    objCmbSrc.Rows.Add(ln, myArray(ln).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 検索用日付区分のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbKensakuDateKbn(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            Dim myArray() As String = {"初回契約日", "契約開始日", "契約終了日", "更新通知予定日", "解約日"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                ' This method always adds the blank row, whose id is an empty string, ahead of the
                ' fixed entries.
                .Rows.Add("", "")
            End With

            Try
                ' The loop runs from 1 to the array length and reads position ln - 1, so the five
                ' entries get ids 1 through 5 and never share the blank row's id.
                For ln As Integer = 1 To myArray.Length
                    objCmbSrc.Rows.Add(ln, myArray(ln - 1).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 入金指定区分のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbNyukinShiteiKbn(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            Dim myArray() As String = {"指定なし", "入金日指定", "入金なし"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            End With

            Try
                For ln As Integer = 0 To myArray.Length - 1
                    ' Ids are the array positions 0 to 2, so the first entry carries id 0 and
                    ' there is no blank row.
                    objCmbSrc.Rows.Add(ln, myArray(ln).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 送金指定区分のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbSokinShiteiKbn(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            Dim myArray() As String = {"指定なし", "送金日指定", "送金なし"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            End With

            Try
                For ln As Integer = 0 To myArray.Length - 1
                    ' Same numbering as SetCmbNyukinShiteiKbn: ids 0 to 2 in array order, with no
                    ' blank row.
                    objCmbSrc.Rows.Add(ln, myArray(ln).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' 請求設定区分のセットコンボボックス
        ''' </summary>
        ''' <param name="objCmb">コンボボックス</param>
        Public Shared Function SetCmbSeikyuShiteiKbn(ByVal objCmb As Object) As Boolean
            Dim objCmbSrc As New DataTable
            Dim myArray() As String = {"指定なし", "家賃月指定", "請求締日指定"}

            With objCmbSrc
#Disable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
                .Columns.Add("id", GetType(Object))
                .Columns.Add("Name", GetType(String))
#Enable Warning BC42105 ' 関数がすべてのコード パスの値を返しません
            End With

            Try
                For ln As Integer = 0 To myArray.Length - 1
                    ' Ids are again positions 0 to 2 in array order, with no blank row.
                    objCmbSrc.Rows.Add(ln, myArray(ln).ToString())
                Next
            Catch ex As Exception
                log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name).Error(ex.Message)
            End Try

            'コンボボックスへデータセット
            objCmb.DataSource = objCmbSrc
            objCmb.ValueMember = "id"
            objCmb.DisplayMember = "Name"
        End Function

        ''' <summary>
        ''' Holds a fixed id and display name pair; ToString returns only the name, so a control
        ''' that lists objects by ToString shows the name while Id stays readable on the item.
        ''' </summary>
        Public Class ComboBoxItem
            ''' <summary>
            ''' Both fields start as empty strings and are set only by the constructor.
            ''' </summary>
            Private m_id As String = ""
            Private m_name As String = ""

            Public Sub New(ByVal id As String, ByVal name As String)
                m_id = id
                m_name = name
            End Sub

            Public ReadOnly Property Id() As String
                Get
                    Return m_id
                End Get
            End Property

            Public ReadOnly Property Name() As String
                Get
                    Return m_name
                End Get
            End Property

            Public Overrides Function ToString() As String
                Return m_name
            End Function
        End Class
    End Class
End Class

Partial Public Class Common
    '''********************************************************************************
    ''' <summary>
    ''' 計算処理クラス
    ''' </summary>
    ''' <creation>2023/09/04</creation>
    '''********************************************************************************
    Public Class Calculation

        ''' <summary>
        ''' 小数点 切り上げの計算処理(引数に基づいて計算)処理
        ''' </summary>
        ''' <param name="dValue">切り上げする数値．</param>
        ''' <param name="iDigits">戻り値の有効桁数の精度．</param>
        ''' <returns>切り上げされた数値．</returns>
        Public Function ToRoundUp(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal
            ' Math.Pow works in Double, and the result is converted to Decimal; iDigits = 2 gives
            ' 100 and iDigits = -1 gives 0.1.
            Dim dCoef As Decimal = CType(Math.Pow(10, iDigits), Decimal)

            ' Positive values are rounded toward positive infinity and the rest toward negative
            ' infinity, so any dropped fraction moves the result away from zero. For example,
            ' 1.231 with 2 digits gives 123.1, ceiling 124, result 1.24, and -1.231 gives -123.1,
            ' floor -124, result -1.24.
            If dValue > 0 Then
                ' A negative iDigits rounds to tens and above: 123 with -1 gives 12.3, ceiling 13,
                ' and 13 divided by 0.1 is 130.
                Return Math.Ceiling(dValue * dCoef) / dCoef
            Else
                Return Math.Floor(dValue * dCoef) / dCoef
            End If
        End Function

        ''' <summary>
        ''' 小数点 四捨五入の計算処理(引数に基づいて計算)処理
        ''' </summary>
        ''' <param name="dValue">四捨五入する数値．</param>
        ''' <param name="iDigits">戻り値の有効桁数の精度．</param>
        ''' <returns>四捨五入された数値．</returns>
        Public Function ToHalfAdjust(ByVal dValue As Decimal, ByVal iDigits As Integer) As Decimal
            ' Uses the same power-of-ten factor as ToRoundUp, so a negative iDigits likewise
            ' rounds to tens and above.
            Dim dCoef As Decimal = CType(Math.Pow(10, iDigits), Decimal)

            ' Adding 0.5 before Floor for positive values, and subtracting it before Ceiling
            ' otherwise, rounds halves away from zero. For example, 2.345 with 2 digits gives
            ' 234.5 + 0.5 = 235, result 2.35, and 2.344 gives 234.9, floor 234, result 2.34.
            If dValue > 0 Then
                Return Math.Floor((dValue * dCoef) + 0.5) / dCoef
            Else
                ' -2.345 with 2 digits gives -234.5 - 0.5 = -235, result -2.35; zero also takes
                ' this branch and gives Ceiling(-0.5) = 0, so it stays zero.
                Return Math.Ceiling((dValue * dCoef) - 0.5) / dCoef
            End If
        End Function

    End Class
End Class
