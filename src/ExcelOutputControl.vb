' Runs the report stored procedures for the Excel output over the shared connection Con and
' returns each result as an open SqlDataReader, plus a ByRef flag telling the caller whether there
' is anything to write. Every fetch method follows the same sequence: set up the command, add
' parameters plus a RETURN_VALUE slot, execute the reader, and treat a return value of 1 as "no
' data", which shows message I003 with the report's name. On any exception the method shows the
' error text and returns Nothing. GetAppConfig separately reads a named appSettings entry and
' warns when it is blank.
Imports System.Data.SqlClient
Imports System.Configuration

''' <summary>
''' Excel出力処理
''' </summary>
Public Class ExcelOutputControl

#Region "SQLデータ取得"

    ''' <summary>
    ''' Returns the picking list reader; strMode chooses which of three procedures runs, and
    ''' blnPickData is True only when the procedure did not return 1.
    ''' </summary>
    Function PickingListOrderByLocation(ByVal strSqlKind As String, ByVal lngShippingDate As Long, ByVal strNouhinSakiCd As String, ByVal strNinushiCd As String _
                          , ByVal strLocationCd As String, ByRef blnPickData As Boolean, Optional ByVal strMode As String = "None") As SqlDataReader
        Dim cm As New CommonMsg
        Dim cmd As New SqlCommand()
        Try
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            ' Only "None", "Nohinsaki" and "Ninushi" are mapped. Any other mode leaves CommandText
            ' empty, so ExecuteReader throws, the general Catch shows the message, and Nothing
            ' comes back.
            If strMode = "None" Then
                cmd.CommandText = "PickingList"
            ElseIf strMode = "Nohinsaki" Then
                cmd.CommandText = "PickingList_Nohinsaki"
            ElseIf strMode = "Ninushi" Then
                cmd.CommandText = "PickingList_Ninushi"
            End If
            cmd.Parameters.Clear()

            cmd.Parameters.Add("@SQLKIND", SqlDbType.VarChar).Value = strSqlKind
            ' The Long date goes into a VarChar parameter, so the procedure receives it as text,
            ' e.g. 12345 arrives as "12345".
            cmd.Parameters.Add("@SHIPPINGDATE", SqlDbType.VarChar).Value = lngShippingDate
            cmd.Parameters.Add("@NOUHINSAKICD", SqlDbType.VarChar).Value = strNouhinSakiCd
            cmd.Parameters.Add("@NINUSHICD", SqlDbType.VarChar).Value = strNinushiCd
            cmd.Parameters.Add("@LOCATIONCD", SqlDbType.VarChar).Value = strLocationCd
            ' The procedure's return code is the only signal for an empty result; the rows
            ' themselves are left for the caller to read.
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
            Dim dreader As SqlDataReader
            dreader = cmd.ExecuteReader

            ' A return value of 1 means no data. The I003 message label follows the same strMode
            ' branches as the procedure name, so a new mode needs both branches extended.
            If CInt(cmd.Parameters("RETURN_VALUE").Value) = 1 Then
                If strMode = "None" Then
                    cm.DispMsg("I003", "ピッキングリスト")
                ElseIf strMode = "Nohinsaki" Then
                    cm.DispMsg("I003", "ピッキングリスト(納品先別)")
                ElseIf strMode = "Ninushi" Then
                    cm.DispMsg("I003", "ピッキングリスト(メーカー別)")
                End If
                blnPickData = False
            Else
                blnPickData = True
            End If

            cmd.Dispose()

            Return dreader
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the shipping inspection list for one shipping date, delivery destination code and
    ''' consignor code, using the same return-code handling as the picking list.
    ''' </summary>
    Function ShipInspectList(ByVal lngShippingDate As Long, ByVal strNouhinSakiCd As String, ByVal strNinushiCd As String _
                          , ByRef blnPickData As Boolean) As SqlDataReader
        Dim cm As New CommonMsg
        Dim cmd As New SqlCommand()
        Try
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "ShipInspectList"
            cmd.Parameters.Clear()

            cmd.Parameters.Add("@SHIPPINGDATE", SqlDbType.VarChar).Value = lngShippingDate
            cmd.Parameters.Add("@NOUHINSAKICD", SqlDbType.VarChar).Value = strNouhinSakiCd
            cmd.Parameters.Add("@NINUSHICD", SqlDbType.VarChar).Value = strNinushiCd
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
            Dim dreader As SqlDataReader
            dreader = cmd.ExecuteReader

            If CInt(cmd.Parameters("RETURN_VALUE").Value) = 1 Then
                cm.DispMsg("I003", "出庫検品リスト")
                blnPickData = False
            Else
                blnPickData = True
            End If

            cmd.Dispose()

            Return dreader
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the stock report for a consignor as of a cutoff date; the Int32 cutoff is sent as
    ''' VarChar text.
    ''' </summary>
    Function repStockList(ByVal intCutoffDate As Int32, ByVal strNinushiCd As String _
                          , ByRef blnHasData As Boolean) As SqlDataReader
        Dim cm As New CommonMsg
        Dim cmd As New SqlCommand()
        Try
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "StockReport"
            cmd.Parameters.Clear()

            cmd.Parameters.Add("@NINUSHICD", SqlDbType.VarChar).Value = strNinushiCd
            cmd.Parameters.Add("@CUTOFFDATE", SqlDbType.VarChar).Value = intCutoffDate
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
            Dim dreader As SqlDataReader
            dreader = cmd.ExecuteReader

            If CInt(cmd.Parameters("RETURN_VALUE").Value) = 1 Then
                cm.DispMsg("I003", "在庫報告書")
                blnHasData = False
            Else
                blnHasData = True
            End If

            cmd.Dispose()

            Return dreader
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the receipt/shipment report for a consignor over a closing-date range. The from and
    ''' to values are passed as separate parameters, and any ordering check between them is left to
    ''' the procedure.
    ''' </summary>
    Function repShipRecList(ByVal strNinushiCd As String, ByVal datClosingDateFrom As Int32, ByVal datClosingDateTo As Int32 _
                          , ByRef blnHasData As Boolean) As SqlDataReader
        Dim cm As New CommonMsg
        Dim cmd As New SqlCommand()
        Try
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "ShipRecReport"
            cmd.Parameters.Clear()

            cmd.Parameters.Add("@NINUSHICD", SqlDbType.VarChar).Value = strNinushiCd
            cmd.Parameters.Add("@CLOSINGDATEFROM", SqlDbType.VarChar).Value = datClosingDateFrom
            cmd.Parameters.Add("@CLOSINGDATETO", SqlDbType.VarChar).Value = datClosingDateTo
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
            Dim dreader As SqlDataReader
            dreader = cmd.ExecuteReader

            If CInt(cmd.Parameters("RETURN_VALUE").Value) = 1 Then
                cm.DispMsg("I003", "入出荷報告書")
                blnHasData = False
            Else
                blnHasData = True
            End If

            cmd.Dispose()

            Return dreader
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Returns the alert list for a check date; blnPickData follows the same 1-means-empty rule as
    ''' the other methods.
    ''' </summary>
    Function AlertList(ByVal lngChkDate As Long, ByRef blnPickData As Boolean) As SqlDataReader
        Dim cm As New CommonMsg
        Dim cmd As New SqlCommand()
        Try
            cmd.Connection = Con
            cmd.CommandType = CommandType.StoredProcedure
            cmd.CommandText = "AlertList"
            cmd.Parameters.Clear()

            ' The parameter is typed Int while the argument is a Long, so a value outside the
            ' Int32 range fails on conversion and ends in the general Catch.
            cmd.Parameters.Add("@CHKDATE", SqlDbType.Int).Value = lngChkDate
            cmd.Parameters.Add("RETURN_VALUE", SqlDbType.Int).Direction = ParameterDirection.ReturnValue
            Dim dreader As SqlDataReader
            dreader = cmd.ExecuteReader

            If CInt(cmd.Parameters("RETURN_VALUE").Value) = 1 Then
                cm.DispMsg("I003", "警告リスト")
                blnPickData = False
            Else
                blnPickData = True
            End If

            cmd.Dispose()

            Return dreader
        Catch ex As SqlException
            MessageBox.Show(ex.Message)
            Return Nothing
        Catch ex As Exception
            MessageBox.Show(ex.Message)
            Return Nothing
        End Try
    End Function

#End Region

#Region "アプリケーション設定情報取得"

    ''' <summary>
    ''' Returns the raw appSettings value for strName. A missing key gives Nothing, and that value
    ''' is still returned after the warning, so callers must handle it.
    ''' </summary>
    Public Function GetAppConfig(ByVal strName As String) As String
        Dim cmCommon As New CommonMsg
        GetAppConfig = ConfigurationManager.AppSettings.Get(strName)
        ' Blank and whitespace-only values are treated like a missing key, and message E023 names
        ' the key that was looked up.
        If String.IsNullOrWhiteSpace(GetAppConfig) Then
            cmCommon.DispMsg("E023", "アプリケーション設定情報取得", strName)
        End If
    End Function

#End Region

End Class
