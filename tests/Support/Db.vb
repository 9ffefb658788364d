Imports System.Data.SqlClient

''' <summary>Reads what a job wrote, through the same database connection details as the program.</summary>
Public NotInheritable Class Db

    Private Shared Function Connection() As SqlConnection
        Dim c = MainModule.comDBIni.ConnectString
        Return New SqlConnection("Data Source=" & c.DBDataSourceName & ";Initial Catalog=" & c.DBServiceName &
                                 ";User ID=" & c.DBUserName & ";Password=" & c.DBPassword & ";Pooling=false")
    End Function

    ''' <summary>Runs a query with parameters given as name/value pairs ("@X", value, ...).</summary>
    Public Shared Function Table(sql As String, ParamArray args() As Object) As DataTable
        Using con = Connection()
            con.Open()
            Using cmd = Command(con, sql, args)
                Dim dt As New DataTable
                Using r = cmd.ExecuteReader()
                    dt.Load(r)
                End Using
                Return dt
            End Using
        End Using
    End Function

    ''' <summary>Sets up what a test needs that no screen of the job makes; returns the rows affected.</summary>
    Public Shared Function Execute(sql As String, ParamArray args() As Object) As Integer
        Using con = Connection()
            con.Open()
            Using cmd = Command(con, sql, args)
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    Private Shared Function Command(con As SqlConnection, sql As String, args() As Object) As SqlCommand
        Dim cmd As New SqlCommand(sql, con)
        For i = 0 To args.Length - 1 Step 2
            cmd.Parameters.AddWithValue(CStr(args(i)), If(args(i + 1), DBNull.Value))
        Next
        Return cmd
    End Function

    Public Shared Function Scalar(sql As String, ParamArray args() As Object) As Object
        Dim dt = Table(sql, args)
        If dt.Rows.Count = 0 Then Return Nothing
        Return dt.Rows(0)(0)
    End Function

End Class
