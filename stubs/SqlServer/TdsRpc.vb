' SQL Server stand-in: RPC 要求 (sp_executesql) の読み取りと、型付きパラメータ値のテキスト化。
Option Strict On

Imports System.Globalization
Imports System.IO
Imports System.Numerics
Imports System.Text

''' <summary>RPC で受け取ったパラメータ 1 個</summary>
Public Class RpcParam
    Public Property Name As String
    Public Property TypeByte As Byte
    ''' <summary>値 (.NET 型: String, Long, Decimal, DateTime, Double, Boolean, Byte()) / NULL は Nothing</summary>
    Public Property Value As Object
    ''' <summary>日付だけの型 (DATEN)</summary>
    Public Property IsDateOnly As Boolean

    ''' <summary>Npgsql へ渡す不変カルチャのテキスト (NULL は Nothing)</summary>
    Public Function ToPgText() As String
        If Value Is Nothing Then Return Nothing
        Select Case True
            Case TypeOf Value Is String
                Return CStr(Value)
            Case TypeOf Value Is DateTime
                Dim d = CDate(Value)
                If IsDateOnly Then Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
                Return d.ToString("yyyy-MM-dd HH:mm:ss.ffffff", CultureInfo.InvariantCulture)
            Case TypeOf Value Is Boolean
                Return If(CBool(Value), "1", "0")
            Case TypeOf Value Is Decimal
                Return CDec(Value).ToString(CultureInfo.InvariantCulture)
            Case TypeOf Value Is Double
                Return CDbl(Value).ToString("R", CultureInfo.InvariantCulture)
            Case TypeOf Value Is Byte()
                Return "\x" & Convert.ToHexString(CType(Value, Byte()))
            Case Else
                Return Convert.ToString(Value, CultureInfo.InvariantCulture)
        End Select
    End Function
End Class

''' <summary>RPC 要求</summary>
Public Class RpcRequest
    Public Property ProcName As String
    Public Property ProcId As Integer
    Public Property Params As New List(Of RpcParam)
End Class

Public Module TdsRpc

    Private ReadOnly Epoch1 As New DateTime(1, 1, 1)
    Private ReadOnly Epoch1900 As New DateTime(1900, 1, 1)

    ''' <summary>RPC メッセージ (ALL_HEADERS の後ろから) を読む</summary>
    Public Function ParseRpc(data As Byte()) As RpcRequest
        Dim r As New TdsReader(data)
        r.SkipAllHeaders()
        Dim req As New RpcRequest
        Dim nameLen = r.ReadUInt16()
        If nameLen = &HFFFF Then
            req.ProcId = r.ReadUInt16()
        Else
            req.ProcName = r.ReadUnicode(nameLen)
        End If
        r.ReadUInt16() ' OptionFlags
        While Not r.AtEnd
            Dim peek = data(r.Pos)
            ' Only the first RPC of a message is read and any RPCs after a separator byte are
            ' dropped, whereas SQL Server executes each RPC in a batched message and answers each
            ' in turn.
            If peek = &HFF OrElse peek = &H80 OrElse peek = &HFE Then Exit While ' 次の RPC (使われない)
            Dim p As New RpcParam
            p.Name = r.ReadBVarChar()
            ' Status flags are read and discarded, so nothing marks a parameter as by-reference
            ' here, and the output and readonly markers are also stripped from the declared types
            ' further down.
            r.ReadByte() ' StatusFlags
            ReadTypedValue(r, p)
            req.Params.Add(p)
        End While
        Return req
    End Function

    ''' <summary>TYPE_INFO と値を読む</summary>
    Private Sub ReadTypedValue(r As TdsReader, p As RpcParam)
        Dim t = r.ReadByte()
        p.TypeByte = t
        Select Case t
            ' 固定長
            Case TyNull
                p.Value = Nothing
            Case TyInt1
                p.Value = CLng(r.ReadByte())
            Case TyBit
                p.Value = r.ReadByte() <> 0
            Case TyInt2
                p.Value = CLng(BitConverter.ToInt16(r.ReadBytes(2), 0))
            Case TyInt4
                p.Value = CLng(r.ReadInt32())
            Case TyInt8
                p.Value = BitConverter.ToInt64(r.ReadBytes(8), 0)
            Case TyFlt4
                p.Value = CDbl(BitConverter.ToSingle(r.ReadBytes(4), 0))
            Case TyFlt8
                p.Value = BitConverter.ToDouble(r.ReadBytes(8), 0)
            Case TyDateTime
                p.Value = DecodeDateTime(r.ReadBytes(8))
            Case TyDateTim4
                p.Value = DecodeDateTime(r.ReadBytes(4))
            Case TyMoney
                p.Value = DecodeMoney(r.ReadBytes(8))
            Case TyMoney4
                p.Value = DecodeMoney(r.ReadBytes(4))

            ' 1 バイト長
            Case TyIntN, TyBitN, TyFltN, TyDateTimN, TyMoneyN, TyGuid
                r.ReadByte() ' 最大長
                Dim len = r.ReadByte()
                If len = 0 Then
                    p.Value = Nothing
                    Return
                End If
                Dim b = r.ReadBytes(len)
                Select Case t
                    Case TyIntN
                        Select Case len
                            Case 1 : p.Value = CLng(b(0))
                            Case 2 : p.Value = CLng(BitConverter.ToInt16(b, 0))
                            Case 4 : p.Value = CLng(BitConverter.ToInt32(b, 0))
                            Case Else : p.Value = BitConverter.ToInt64(b, 0)
                        End Select
                    Case TyBitN
                        p.Value = b(0) <> 0
                    Case TyFltN
                        p.Value = If(len = 4, CDbl(BitConverter.ToSingle(b, 0)), BitConverter.ToDouble(b, 0))
                    Case TyDateTimN
                        p.Value = DecodeDateTime(b)
                    Case TyMoneyN
                        p.Value = DecodeMoney(b)
                    Case TyGuid
                        p.Value = New Guid(b).ToString()
                End Select

            Case TyDecimalN, TyNumericN
                r.ReadByte() ' 最大長
                r.ReadByte() ' precision
                Dim scale = r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then
                    p.Value = Nothing
                    Return
                End If
                Dim sign = r.ReadByte()
                Dim mag = r.ReadBytes(len - 1)
                Dim bi As New BigInteger(mag, isUnsigned:=True, isBigEndian:=False)
                If sign = 0 Then bi = -bi
                p.Value = ScaledToDecimal(bi, scale)

            Case TyDateN
                Dim len = r.ReadByte()
                If len = 0 Then
                    p.Value = Nothing
                    Return
                End If
                p.Value = Epoch1.AddDays(Read3(r.ReadBytes(3), 0))
                p.IsDateOnly = True

            Case TyTimeN, TyDateTime2N, TyDateTimeOffsetN
                Dim scale = r.ReadByte()
                Dim len = r.ReadByte()
                If len = 0 Then
                    p.Value = Nothing
                    Return
                End If
                Dim b = r.ReadBytes(len)
                Dim timeLen = If(scale <= 2, 3, If(scale <= 4, 4, 5))
                Dim units As Long = 0
                For i = timeLen - 1 To 0 Step -1
                    units = (units << 8) Or b(i)
                Next
                Dim ticks = units * CLng(Math.Pow(10, 7 - scale))
                Select Case t
                    Case TyTimeN
                        p.Value = TimeSpan.FromTicks(ticks).ToString("c", CultureInfo.InvariantCulture)
                    Case TyDateTime2N
                        p.Value = Epoch1.AddDays(Read3(b, timeLen)).AddTicks(ticks)
                    Case Else
                        Dim utc = Epoch1.AddDays(Read3(b, timeLen)).AddTicks(ticks)
                        Dim offsetMin = BitConverter.ToInt16(b, timeLen + 3)
                        p.Value = utc.AddMinutes(offsetMin).ToString("yyyy-MM-dd HH:mm:ss.fffffff", CultureInfo.InvariantCulture) &
                                  If(offsetMin < 0, "-", "+") & TimeSpan.FromMinutes(Math.Abs(offsetMin)).ToString("hh\:mm", CultureInfo.InvariantCulture)
                End Select

            Case TyBigVarChar, TyBigChar, TyNVarChar, TyNChar, TyBigVarBinary, TyBigBinary
                Dim maxLen = r.ReadUInt16()
                Dim collation As Byte() = Nothing
                If t <> TyBigVarBinary AndAlso t <> TyBigBinary Then collation = r.ReadBytes(5)
                Dim bytes As Byte()
                If maxLen = &HFFFF Then
                    bytes = ReadPlp(r)
                Else
                    Dim len = r.ReadUInt16()
                    bytes = If(len = &HFFFF, Nothing, r.ReadBytes(len))
                End If
                p.Value = DecodeBytes(t, bytes, collation)

            Case TyText, TyNText, TyImage
                r.ReadInt32() ' 最大長
                Dim collation As Byte() = Nothing
                If t <> TyImage Then collation = r.ReadBytes(5)
                Dim len = r.ReadInt32()
                Dim bytes = If(len = -1, Nothing, r.ReadBytes(len))
                p.Value = DecodeBytes(t, bytes, collation)

            Case Else
                ' Parameter types without a case here, such as xml, sql_variant, UDT or
                ' table-valued parameters, make the whole request fail, where SQL Server accepts
                ' them.
                Throw New InvalidDataException($"unsupported parameter type 0x{t:X2} for {p.Name}")
        End Select
    End Sub

    Private Function DecodeBytes(t As Byte, bytes As Byte(), collation As Byte()) As Object
        If bytes Is Nothing Then Return Nothing
        Select Case t
            Case TyNVarChar, TyNChar, TyNText
                Return Encoding.Unicode.GetString(bytes)
            Case TyBigVarChar, TyBigChar, TyText
                Return Encoding.GetEncoding(CodePageOf(collation)).GetString(bytes)
            Case Else
                Return bytes
        End Select
    End Function

    ''' <summary>PLP 形式 (8 バイト全長 + チャンク列 + 0 終端)</summary>
    Private Function ReadPlp(r As TdsReader) As Byte()
        Dim total = r.ReadUInt64()
        If total = &HFFFFFFFFFFFFFFFFUL Then Return Nothing
        Using ms As New MemoryStream()
            Do
                Dim chunk = r.ReadUInt32()
                If chunk = 0 Then Exit Do
                ms.Write(r.ReadBytes(CInt(chunk)), 0, CInt(chunk))
            Loop
            Return ms.ToArray()
        End Using
    End Function

    Private Function Read3(b As Byte(), offset As Integer) As Integer
        Return b(offset) Or (CInt(b(offset + 1)) << 8) Or (CInt(b(offset + 2)) << 16)
    End Function

    ''' <summary>DATETIME (日数 + 1/300 秒) / SMALLDATETIME (日数 + 分)</summary>
    Private Function DecodeDateTime(b As Byte()) As DateTime
        If b.Length = 4 Then
            Return Epoch1900.AddDays(BitConverter.ToUInt16(b, 0)).AddMinutes(BitConverter.ToUInt16(b, 2))
        End If
        Dim days = BitConverter.ToInt32(b, 0)
        Dim ticks300 = BitConverter.ToUInt32(b, 4)
        ' 1/300 秒 → ミリ秒 (SQL Server と同じく .000/.003/.007 へ丸める)
        Dim ms = CLng(Math.Round(ticks300 * 10.0 / 3.0, MidpointRounding.AwayFromZero))
        Return Epoch1900.AddDays(days).AddMilliseconds(ms)
    End Function

    Private Function DecodeMoney(b As Byte()) As Decimal
        Dim v As Long
        If b.Length = 4 Then
            v = BitConverter.ToInt32(b, 0)
        Else
            v = (CLng(BitConverter.ToInt32(b, 0)) << 32) Or BitConverter.ToUInt32(b, 4)
        End If
        Return v / 10000D
    End Function

    Private Function ScaledToDecimal(bi As BigInteger, scale As Integer) As Object
        Dim mag = BigInteger.Abs(bi)
        If scale <= 28 AndAlso mag < (BigInteger.One << 96) Then
            Dim raw = mag.ToByteArray(isUnsigned:=True, isBigEndian:=False)
            Dim b(11) As Byte
            Array.Copy(raw, b, Math.Min(raw.Length, 12))
            Return New Decimal(BitConverter.ToInt32(b, 0), BitConverter.ToInt32(b, 4), BitConverter.ToInt32(b, 8), bi.Sign < 0, CByte(scale))
        End If
        ' decimal に収まらない値はテキストで渡す
        Dim s = mag.ToString(CultureInfo.InvariantCulture).PadLeft(scale + 1, "0"c)
        Dim txt = If(scale > 0, s.Substring(0, s.Length - scale) & "." & s.Substring(s.Length - scale), s)
        Return If(bi.Sign < 0, "-" & txt, txt)
    End Function

    ''' <summary>@params の宣言文字列 ("@A varchar(6),@B decimal(18,0)") → 名前 → 型テキスト</summary>
    Public Function ParseParamDeclarations(decl As String) As Dictionary(Of String, String)
        Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        If String.IsNullOrWhiteSpace(decl) Then Return result
        Dim parts As New List(Of String)
        Dim depth = 0
        Dim start = 0
        For i = 0 To decl.Length - 1
            Select Case decl(i)
                Case "("c : depth += 1
                Case ")"c : depth -= 1
                Case ","c
                    If depth = 0 Then
                        parts.Add(decl.Substring(start, i - start))
                        start = i + 1
                    End If
            End Select
        Next
        parts.Add(decl.Substring(start))
        For Each part In parts
            Dim s = part.Trim()
            If s.Length = 0 Then Continue For
            Dim sp = s.IndexOfAny({" "c, ChrW(9), ChrW(13), ChrW(10)})
            If sp < 0 Then Continue For
            Dim name = s.Substring(0, sp).Trim()
            Dim type = s.Substring(sp + 1).Trim()
            For Each suffix In {" output", " out", " readonly"}
                If type.EndsWith(suffix, StringComparison.OrdinalIgnoreCase) Then type = type.Substring(0, type.Length - suffix.Length).Trim()
            Next
            If type.StartsWith("as ", StringComparison.OrdinalIgnoreCase) Then type = type.Substring(3).Trim()
            result(name) = type
        Next
        Return result
    End Function

End Module
