' SQL Server stand-in (stubs/SqlServer): part of the T-SQL -> PostgreSQL translator.
' Type model (SQL Server type precedence), the schema catalog read from PostgreSQL, and name scopes.
Option Strict On
Option Infer On

Imports System.Text
Imports Npgsql

''' <summary>Type family, numbered by SQL Server's type precedence (higher wins in implicit conversions).</summary>
Friend Enum TFam
    Unknown = 0
    Text = 1
    Bool = 3
    Int = 5
    Numeric = 7
    Float = 8
    DateOnly = 9
    Timestamp = 10
End Enum

''' <summary>An expression or column type: family plus the PostgreSQL type text used in CAST.</summary>
Friend NotInheritable Class SqlTy
    Public ReadOnly Fam As TFam
    Public ReadOnly Pg As String
    Public ReadOnly IntSize As Integer

    Public Sub New(fam As TFam, pg As String, Optional intSize As Integer = 0)
        Me.Fam = fam
        Me.Pg = pg
        Me.IntSize = intSize
    End Sub

    Public Shared ReadOnly Unknown As New SqlTy(TFam.Unknown, "varchar")
    Public Shared ReadOnly Text As New SqlTy(TFam.Text, "varchar")
    Public Shared ReadOnly SmallInt As New SqlTy(TFam.Int, "smallint", 2)
    Public Shared ReadOnly Int4 As New SqlTy(TFam.Int, "integer", 4)
    Public Shared ReadOnly BigInt As New SqlTy(TFam.Int, "bigint", 8)
    Public Shared ReadOnly Numeric As New SqlTy(TFam.Numeric, "numeric")
    Public Shared ReadOnly Numeric180 As New SqlTy(TFam.Numeric, "numeric(18,0)")
    Public Shared ReadOnly Float As New SqlTy(TFam.Float, "double precision")
    Public Shared ReadOnly Bool As New SqlTy(TFam.Bool, "boolean")
    Public Shared ReadOnly DateTy As New SqlTy(TFam.DateOnly, "date")
    Public Shared ReadOnly Ts3 As New SqlTy(TFam.Timestamp, "timestamp(3)")
    Public Shared ReadOnly Ts6 As New SqlTy(TFam.Timestamp, "timestamp(6)")

    ''' <summary>SQL Server precedence rank (smallint &lt; int &lt; bigint &lt; decimal &lt; float &lt; date &lt; datetime).</summary>
    Public ReadOnly Property Rank As Integer
        Get
            Select Case Fam
                Case TFam.Int
                    If IntSize = 2 Then Return 40
                    If IntSize = 8 Then Return 60
                    Return 50
                Case Else
                    Return CInt(Fam) * 10
            End Select
        End Get
    End Property

    Public ReadOnly Property IsNumber As Boolean
        Get
            Return Fam = TFam.Int OrElse Fam = TFam.Numeric OrElse Fam = TFam.Float
        End Get
    End Property

    Public ReadOnly Property IsTemporal As Boolean
        Get
            Return Fam = TFam.DateOnly OrElse Fam = TFam.Timestamp
        End Get
    End Property

    ''' <summary>Type from PostgreSQL's format_type() text.</summary>
    Public Shared Function FromPg(t As String) As SqlTy
        Dim s = t.ToLowerInvariant()
        If s = "smallint" Then Return SmallInt
        If s = "integer" Then Return Int4
        If s = "bigint" Then Return BigInt
        If s.StartsWith("numeric") Then Return New SqlTy(TFam.Numeric, s)
        If s = "double precision" OrElse s = "real" Then Return Float
        If s = "boolean" Then Return Bool
        If s = "date" Then Return DateTy
        If s.StartsWith("timestamp") Then
            If s.StartsWith("timestamp(3)") Then Return Ts3
            Return Ts6
        End If
        If s.StartsWith("character varying") OrElse s = "text" OrElse s.StartsWith("character") Then Return Text
        Return New SqlTy(TFam.Unknown, s)
    End Function

    ''' <summary>Type of a parameter from its T-SQL declaration ("varchar(6)", "decimal(18,0)", "datetime2(7)" ...).</summary>
    Public Shared Function FromDecl(decl As String) As SqlTy
        If String.IsNullOrWhiteSpace(decl) Then Return Unknown
        Dim s = decl.Trim().ToLowerInvariant()
        Dim p = s.IndexOf("("c)
        Dim baseName = If(p >= 0, s.Substring(0, p), s).Trim()
        Select Case baseName
            Case "int", "integer" : Return Int4
            Case "smallint", "tinyint" : Return SmallInt
            Case "bigint" : Return BigInt
            Case "bit" : Return Bool
            Case "decimal", "numeric", "money", "smallmoney" : Return Numeric
            Case "float", "real" : Return Float
            Case "date" : Return DateTy
            Case "datetime", "smalldatetime" : Return Ts3
            Case "datetime2", "datetimeoffset" : Return Ts6
            Case "varchar", "nvarchar", "char", "nchar", "text", "ntext", "sysname", "xml" : Return Text
            Case Else : Return Unknown
        End Select
    End Function
End Class

''' <summary>A column of a table, derived table or query result.</summary>
Friend NotInheritable Class ColInfo
    ''' <summary>Result name as SQL Server would send it (alias or column as written; upper-case catalog name for *).</summary>
    Public Name As String
    ''' <summary>Name PostgreSQL knows this column by in the enclosing query (lower-case), Nothing when unnamed.</summary>
    Public RefName As String
    Public Ty As SqlTy

    Public Sub New(name As String, refName As String, ty As SqlTy)
        Me.Name = name
        Me.RefName = refName
        Me.Ty = ty
    End Sub
End Class

Friend NotInheritable Class CatTable
    Public Name As String
    Public ReadOnly Cols As New List(Of ColInfo)

    Public Function Find(col As String) As ColInfo
        For Each c In Cols
            If String.Equals(c.RefName, col, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function
End Class

''' <summary>Tables and columns of one PostgreSQL database (schema public).</summary>
Friend NotInheritable Class Catalog
    Public ReadOnly Tables As New Dictionary(Of String, CatTable)(StringComparer.OrdinalIgnoreCase)

    Public Shared Function Load(conn As NpgsqlConnection) As Catalog
        Dim cat As New Catalog()
        Const sql As String =
            "SELECT c.relname, a.attname, format_type(a.atttypid, a.atttypmod) " &
            "FROM pg_attribute a JOIN pg_class c ON c.oid = a.attrelid JOIN pg_namespace n ON n.oid = c.relnamespace " &
            "WHERE n.nspname = 'public' AND c.relkind IN ('r','v','p','m') AND a.attnum > 0 AND NOT a.attisdropped " &
            "ORDER BY c.relname, a.attnum"
        Using cmd As New NpgsqlCommand(sql, conn)
            Using rd = cmd.ExecuteReader()
                While rd.Read()
                    Dim tn = rd.GetString(0)
                    Dim t As CatTable = Nothing
                    If Not cat.Tables.TryGetValue(tn, t) Then
                        t = New CatTable With {.Name = tn}
                        cat.Tables(tn) = t
                    End If
                    Dim cn = rd.GetString(1)
                    t.Cols.Add(New ColInfo(cn.ToUpperInvariant(), cn, SqlTy.FromPg(rd.GetString(2))))
                End While
            End Using
        End Using
        Return cat
    End Function

    Public Function Clone() As Catalog
        Dim c As New Catalog()
        For Each kv In Tables
            c.Tables(kv.Key) = kv.Value
        Next
        Return c
    End Function
End Class

''' <summary>One FROM item visible in a query block.</summary>
Friend NotInheritable Class Source
    ''' <summary>Name used to qualify its columns (alias, else table name), lower-case as emitted.</summary>
    Public AliasName As String
    ''' <summary>Base table (lower-case) when the item is a table; Nothing for derived tables.</summary>
    Public Table As String
    ''' <summary>Columns; Nothing when unknown (table not in the catalog).</summary>
    Public Cols As List(Of ColInfo)

    Public Function Find(col As String) As ColInfo
        If Cols Is Nothing Then Return Nothing
        For Each c In Cols
            If c.RefName IsNot Nothing AndAlso String.Equals(c.RefName, col, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Return Nothing
    End Function
End Class

''' <summary>Name scope of a query block; Parent is the enclosing block (correlated references).</summary>
Friend NotInheritable Class Scope
    Public ReadOnly Parent As Scope
    Public ReadOnly Sources As New List(Of Source)
    Public ReadOnly Ctes As New Dictionary(Of String, List(Of ColInfo))(StringComparer.OrdinalIgnoreCase)

    Public Sub New(parent As Scope)
        Me.Parent = parent
    End Sub

    Public Function FindCte(name As String) As List(Of ColInfo)
        Dim s = Me
        While s IsNot Nothing
            Dim r As List(Of ColInfo) = Nothing
            If s.Ctes.TryGetValue(name, r) Then Return r
            s = s.Parent
        End While
        Return Nothing
    End Function

    Public Function FindSource(qualifier As String) As Source
        Dim s = Me
        While s IsNot Nothing
            For Each src In s.Sources
                If String.Equals(src.AliasName, qualifier, StringComparison.OrdinalIgnoreCase) Then Return src
            Next
            s = s.Parent
        End While
        Return Nothing
    End Function

    ''' <summary>Finds an unqualified column in this block, then the enclosing ones.</summary>
    Public Function FindColumn(col As String, ByRef src As Source) As ColInfo
        Dim s = Me
        While s IsNot Nothing
            For Each cand In s.Sources
                Dim c = cand.Find(col)
                If c IsNot Nothing Then
                    src = cand
                    Return c
                End If
            Next
            s = s.Parent
        End While
        src = Nothing
        Return Nothing
    End Function
End Class
