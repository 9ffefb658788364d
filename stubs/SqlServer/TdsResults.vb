' SQL Server stand-in: PostgreSQL の結果セットを TDS の COLMETADATA / ROW に写す。
Option Strict On

Imports System.Globalization
Imports System.Numerics
Imports Npgsql

Public Enum ColKind
    Int2
    Int4
    Int8
    Numeric
    Bit
    Float4
    Float8
    DateOnly
    DateTime2
    NString
End Enum

Public Class ResultColumn
    Public Property Name As String
    Public Property Kind As ColKind
    Public Property Precision As Byte = 38
    Public Property Scale As Byte
    ''' <summary>numeric に typmod が無い (計算結果): データの最大スケールを使う</summary>
    Public Property Untyped As Boolean
    ''' <summary>4000 文字を超える値があるので NVARCHAR(MAX)</summary>
    Public Property IsMax As Boolean
    Public Property TimestampTz As Boolean
End Class

Public Class ResultSet
    Public Property Columns As New List(Of ResultColumn)
    Public Property Rows As New List(Of Object())
End Class

Public Module TdsResults

    Private ReadOnly Epoch1 As New DateTime(1, 1, 1)

    ''' <summary>PG の型名 (facets 付き表示名) から列の種類</summary>
    Private Function ColumnFor(rdr As NpgsqlDataReader, i As Integer) As ResultColumn
        Dim c As New ResultColumn
        Dim display = rdr.GetDataTypeName(i)
        Dim baseName = display
        Dim facets As String = Nothing
        Dim p = display.IndexOf("("c)
        If p >= 0 Then
            baseName = display.Substring(0, p).Trim()
            Dim q = display.IndexOf(")"c, p)
            If q > p Then facets = display.Substring(p + 1, q - p - 1)
            baseName &= display.Substring(If(q > p, q + 1, display.Length)).TrimEnd()
        End If
        Select Case baseName.ToLowerInvariant()
            Case "smallint", "int2"
                c.Kind = ColKind.Int2
            Case "integer", "int4", "int"
                c.Kind = ColKind.Int4
            Case "bigint", "int8"
                c.Kind = ColKind.Int8
            Case "numeric", "decimal"
                c.Kind = ColKind.Numeric
                If facets IsNot Nothing Then
                    Dim parts = facets.Split(","c)
                    c.Precision = CByte(Math.Min(38, Integer.Parse(parts(0).Trim(), CultureInfo.InvariantCulture)))
                    c.Scale = If(parts.Length > 1, CByte(Integer.Parse(parts(1).Trim(), CultureInfo.InvariantCulture)), CByte(0))
                    If c.Scale > c.Precision Then c.Precision = c.Scale
                Else
                    c.Untyped = True
                End If
            Case "boolean", "bool"
                c.Kind = ColKind.Bit
            Case "real", "float4"
                c.Kind = ColKind.Float4
            Case "double precision", "float8"
                c.Kind = ColKind.Float8
            Case "date"
                c.Kind = ColKind.DateOnly
            Case "timestamp without time zone", "timestamp"
                c.Kind = ColKind.DateTime2
            Case "timestamp with time zone", "timestamptz"
                c.Kind = ColKind.DateTime2
                c.TimestampTz = True
            Case Else
                c.Kind = ColKind.NString
        End Select
        Return c
    End Function

    ''' <summary>結果セットを全部読む (numeric のスケールと NVARCHAR(MAX) を決めるため)</summary>
    Public Function ReadResultSet(rdr As NpgsqlDataReader, names As List(Of String)) As ResultSet
        Dim rs As New ResultSet
        For i = 0 To rdr.FieldCount - 1
            Dim c = ColumnFor(rdr, i)
            Dim name As String = Nothing
            If names IsNot Nothing AndAlso i < names.Count Then name = names(i)
            If name Is Nothing Then
                name = rdr.GetName(i)
                If name = "?column?" Then name = ""
            End If
            c.Name = name
            rs.Columns.Add(c)
        Next
        Dim n = rs.Columns.Count
        While rdr.Read()
            Dim row(n - 1) As Object
            For i = 0 To n - 1
                If rdr.IsDBNull(i) Then Continue For
                Dim c = rs.Columns(i)
                Select Case c.Kind
                    Case ColKind.Int2 : row(i) = rdr.GetInt16(i)
                    Case ColKind.Int4 : row(i) = rdr.GetInt32(i)
                    Case ColKind.Int8 : row(i) = rdr.GetInt64(i)
                    Case ColKind.Numeric : row(i) = rdr.GetDecimal(i)
                    Case ColKind.Bit : row(i) = rdr.GetBoolean(i)
                    Case ColKind.Float4 : row(i) = CDbl(rdr.GetFloat(i))
                    Case ColKind.Float8 : row(i) = rdr.GetDouble(i)
                    Case ColKind.DateOnly : row(i) = rdr.GetDateTime(i)
                    Case ColKind.DateTime2
                        Dim d = rdr.GetDateTime(i)
                        If c.TimestampTz Then d = d.ToLocalTime()
                        row(i) = d
                    Case Else
                        Dim v = rdr.GetValue(i)
                        Dim s = If(TypeOf v Is String, CStr(v), Convert.ToString(v, CultureInfo.InvariantCulture))
                        If s.Length > 4000 Then c.IsMax = True
                        row(i) = s
                End Select
            Next
            rs.Rows.Add(row)
        End While

        ' 型なし numeric: 整数値はスケール 0 に正規化し、データの最大スケールを列のスケールにする
        For i = 0 To n - 1
            Dim c = rs.Columns(i)
            If c.Kind <> ColKind.Numeric OrElse Not c.Untyped Then Continue For
            Dim maxScale = 0
            For Each row In rs.Rows
                If row(i) Is Nothing Then Continue For
                maxScale = Math.Max(maxScale, SignificantScale(CDec(row(i))))
            Next
            c.Precision = 38
            ' Values are carried as .NET Decimal, so a computed numeric column never gets a scale
            ' above 28, while SQL Server numeric allows a scale of up to 38.
            c.Scale = CByte(Math.Min(maxScale, 28))
        Next
        Return rs
    End Function

    ''' <summary>末尾の 0 を除いた小数桁数</summary>
    Private Function SignificantScale(d As Decimal) As Integer
        Dim bits = Decimal.GetBits(d)
        Dim scale = (bits(3) >> 16) And &HFF
        Dim mant As New BigInteger(CUInt(bits(0)))
        mant += New BigInteger(CUInt(bits(1))) << 32
        mant += New BigInteger(CUInt(bits(2))) << 64
        While scale > 0 AndAlso Not mant.IsZero AndAlso (mant Mod 10).IsZero
            mant /= 10
            scale -= 1
        End While
        If mant.IsZero Then Return 0
        Return scale
    End Function

    Private Function DecimalLength(precision As Integer) As Byte
        If precision <= 9 Then Return 5
        If precision <= 19 Then Return 9
        If precision <= 28 Then Return 13
        Return 17
    End Function

    ''' <summary>COLMETADATA</summary>
    Public Sub WriteColMetadata(w As TdsWriter, rs As ResultSet)
        w.WriteByte(TokColMetadata)
        w.WriteUInt16(CUShort(rs.Columns.Count))
        For Each c In rs.Columns
            w.WriteUInt32(0)          ' UserType
            ' Flags: fNullable (DataTable.Load は AllowDBNull = True) + usUpdateable = 2 (不明: SQL Server が通常の
            ' 結果列に返す値)。0 (読取専用) だと Mono の DataAdapter.Fill が列を ReadOnly にし、グリッドのチェックが入らない。
            w.WriteUInt16(&H9)
            Select Case c.Kind
                Case ColKind.Int2
                    w.WriteByte(TyIntN) : w.WriteByte(2)
                Case ColKind.Int4
                    w.WriteByte(TyIntN) : w.WriteByte(4)
                Case ColKind.Int8
                    w.WriteByte(TyIntN) : w.WriteByte(8)
                Case ColKind.Numeric
                    w.WriteByte(TyDecimalN) : w.WriteByte(DecimalLength(c.Precision)) : w.WriteByte(c.Precision) : w.WriteByte(c.Scale)
                Case ColKind.Bit
                    w.WriteByte(TyBitN) : w.WriteByte(1)
                Case ColKind.Float4, ColKind.Float8
                    ' Both real and double precision columns are described and sent as 8-byte
                    ' FLTN, whereas SQL Server describes REAL columns with length 4, so clients
                    ' see float where SQL Server would give real.
                    w.WriteByte(TyFltN) : w.WriteByte(8)
                Case ColKind.DateOnly
                    w.WriteByte(TyDateN)
                Case ColKind.DateTime2
                    ' Every timestamp column is announced with fractional-second scale 7, whatever
                    ' precision the PostgreSQL column has, while SQL Server reports the column's
                    ' declared scale.
                    w.WriteByte(TyDateTime2N) : w.WriteByte(7)
                Case Else
                    w.WriteByte(TyNVarChar)
                    ' Non-MAX strings always claim 8000 bytes (4000 characters) instead of the
                    ' declared length SQL Server reports, and every PostgreSQL type without its
                    ' own case above ends up described as NVARCHAR text.
                    w.WriteUInt16(If(c.IsMax, CUShort(&HFFFF), CUShort(8000)))
                    w.WriteBytes(ServerCollation)
            End Select
            w.WriteBVarChar(If(c.Name, ""))
        Next
    End Sub

    ''' <summary>ROW トークン</summary>
    Public Sub WriteRows(w As TdsWriter, rs As ResultSet)
        For Each row In rs.Rows
            w.WriteByte(TokRow)
            For i = 0 To rs.Columns.Count - 1
                WriteValue(w, rs.Columns(i), row(i))
            Next
        Next
    End Sub

    Private Sub WriteValue(w As TdsWriter, c As ResultColumn, v As Object)
        If v Is Nothing Then
            If c.Kind = ColKind.NString Then
                If c.IsMax Then w.WriteUInt64(&HFFFFFFFFFFFFFFFFUL) Else w.WriteUInt16(&HFFFF)
            Else
                w.WriteByte(0)
            End If
            Return
        End If
        Select Case c.Kind
            Case ColKind.Int2
                w.WriteByte(2) : w.WriteInt16(CShort(v))
            Case ColKind.Int4
                w.WriteByte(4) : w.WriteInt32(CInt(v))
            Case ColKind.Int8
                w.WriteByte(8) : w.WriteInt64(CLng(v))
            Case ColKind.Numeric
                WriteDecimal(w, CDec(v), c.Precision, c.Scale)
            Case ColKind.Bit
                w.WriteByte(1) : w.WriteByte(If(CBool(v), CByte(1), CByte(0)))
            Case ColKind.Float4, ColKind.Float8
                w.WriteByte(8) : w.WriteDouble(CDbl(v))
            Case ColKind.DateOnly
                Dim d = CDate(v)
                w.WriteByte(3)
                Write3(w, CInt((d.Date - Epoch1).TotalDays))
            Case ColKind.DateTime2
                Dim d = CDate(v)
                w.WriteByte(8)
                Dim t = d.TimeOfDay.Ticks
                For k = 0 To 4
                    w.WriteByte(CByte((t >> (8 * k)) And &HFF))
                Next
                Write3(w, CInt((d.Date - Epoch1).TotalDays))
            Case Else
                Dim bytes = Text.Encoding.Unicode.GetBytes(CStr(v))
                If c.IsMax Then
                    w.WriteUInt64(CULng(bytes.Length))
                    If bytes.Length > 0 Then
                        w.WriteUInt32(CUInt(bytes.Length))
                        w.WriteBytes(bytes)
                    End If
                    w.WriteUInt32(0)
                Else
                    w.WriteUInt16(CUShort(bytes.Length))
                    w.WriteBytes(bytes)
                End If
        End Select
    End Sub

    Private Sub Write3(w As TdsWriter, v As Integer)
        w.WriteByte(CByte(v And &HFF))
        w.WriteByte(CByte((v >> 8) And &HFF))
        w.WriteByte(CByte((v >> 16) And &HFF))
    End Sub

    ''' <summary>DECIMALN の値: 長さ, 符号, スケール済み整数 (LE)</summary>
    Private Sub WriteDecimal(w As TdsWriter, d As Decimal, precision As Byte, scale As Byte)
        Dim r = Math.Round(d, Math.Min(CInt(scale), 28), MidpointRounding.AwayFromZero)
        Dim bits = Decimal.GetBits(r)
        Dim e = (bits(3) >> 16) And &HFF
        Dim neg = bits(3) < 0
        Dim mant As New BigInteger(CUInt(bits(0)))
        mant += New BigInteger(CUInt(bits(1))) << 32
        mant += New BigInteger(CUInt(bits(2))) << 64
        If scale > e Then mant *= BigInteger.Pow(10, scale - e)
        Dim len = DecimalLength(precision)
        Dim raw = mant.ToByteArray(isUnsigned:=True, isBigEndian:=False)
        w.WriteByte(len)
        w.WriteByte(If(neg AndAlso Not mant.IsZero, CByte(0), CByte(1)))
        For k = 0 To len - 2
            w.WriteByte(If(k < raw.Length, raw(k), CByte(0)))
        Next
    End Sub

End Module
