' SQL Server stand-in: TDS 7.4 のパケットとトークンの読み書き。
Option Strict On

Imports System.IO
Imports System.Net.Sockets
Imports System.Text

''' <summary>TDS の定数</summary>
Public Module Tds
    ' パケット種別
    Public Const PktSqlBatch As Byte = &H1
    ''' <summary>
    ''' Frames TDS 7.4 traffic. TdsPacketReader joins 8-byte-headered packets up to the EOM status
    ''' bit into one TdsMessage, while an attention packet always stands alone. TdsReader walks a
    ''' message body little-endian and throws when it would read past the end. TdsWriter buffers
    ''' response tokens in memory, and SendTo splits them into reply packets of the given size and
    ''' then clears the buffer. The Tds module holds the packet, token, DONE and type constants and
    ''' the code page lookup from a 5-byte collation.
    ''' </summary>
    Public Const PktRpc As Byte = &H3
    Public Const PktReply As Byte = &H4
    Public Const PktAttention As Byte = &H6
    Public Const PktTransMgr As Byte = &HE
    Public Const PktLogin7 As Byte = &H10
    Public Const PktPrelogin As Byte = &H12

    ' パケット状態
    Public Const StEom As Byte = &H1
    Public Const StIgnore As Byte = &H2
    Public Const StResetConnection As Byte = &H8
    Public Const StResetConnectionSkipTran As Byte = &H10

    ' トークン
    Public Const TokColMetadata As Byte = &H81
    Public Const TokRow As Byte = &HD1
    Public Const TokReturnStatus As Byte = &H79
    Public Const TokEnvChange As Byte = &HE3
    Public Const TokInfo As Byte = &HAB
    Public Const TokError As Byte = &HAA
    Public Const TokLoginAck As Byte = &HAD
    Public Const TokFeatureExtAck As Byte = &HAE
    Public Const TokDone As Byte = &HFD
    Public Const TokDoneProc As Byte = &HFE
    Public Const TokDoneInProc As Byte = &HFF

    ' DONE 状態
    Public Const DoneFinal As UShort = &H0
    Public Const DoneMore As UShort = &H1
    Public Const DoneError As UShort = &H2
    Public Const DoneCount As UShort = &H10
    Public Const DoneAttn As UShort = &H20

    ' DONE の CurCmd
    Public Const CmdNone As UShort = 0
    Public Const CmdSelect As UShort = &HC1
    Public Const CmdInsert As UShort = &HC3
    Public Const CmdDelete As UShort = &HC4
    Public Const CmdUpdate As UShort = &HC5
    Public Const CmdExecute As UShort = &HE0
    Public Const CmdMerge As UShort = &H117

    ' 型
    Public Const TyNull As Byte = &H1F
    Public Const TyInt1 As Byte = &H30
    Public Const TyBit As Byte = &H32
    Public Const TyInt2 As Byte = &H34
    Public Const TyInt4 As Byte = &H38
    Public Const TyDateTim4 As Byte = &H3A
    Public Const TyFlt4 As Byte = &H3B
    Public Const TyMoney As Byte = &H3C
    Public Const TyDateTime As Byte = &H3D
    Public Const TyFlt8 As Byte = &H3E
    Public Const TyMoney4 As Byte = &H7A
    Public Const TyInt8 As Byte = &H7F
    Public Const TyGuid As Byte = &H24
    Public Const TyIntN As Byte = &H26
    Public Const TyBitN As Byte = &H68
    Public Const TyDecimalN As Byte = &H6A
    Public Const TyNumericN As Byte = &H6C
    Public Const TyFltN As Byte = &H6D
    Public Const TyMoneyN As Byte = &H6E
    Public Const TyDateTimN As Byte = &H6F
    Public Const TyDateN As Byte = &H28
    Public Const TyTimeN As Byte = &H29
    Public Const TyDateTime2N As Byte = &H2A
    Public Const TyDateTimeOffsetN As Byte = &H2B
    Public Const TyBigVarBinary As Byte = &HA5
    Public Const TyBigVarChar As Byte = &HA7
    Public Const TyBigBinary As Byte = &HAD
    Public Const TyBigChar As Byte = &HAF
    Public Const TyNVarChar As Byte = &HE7
    Public Const TyNChar As Byte = &HEF
    Public Const TyText As Byte = &H23
    Public Const TyImage As Byte = &H22
    Public Const TyNText As Byte = &H63

    ''' <summary>Japanese_CI_AS (LCID 0x0411, 大文字小文字・かな・幅を区別しない, SortId 0) → コードページ 932</summary>
    Public ReadOnly ServerCollation As Byte() = {&H11, &H4, &HD0, &H0, &H0}

    ''' <summary>
    ''' A fixed name sent in every INFO and ERROR token, where SQL Server reports its own server
    ''' name.
    ''' </summary>
    Public Const ServerName As String = "REMSSQL"

    ''' <summary>照合順序 5 バイトからコードページ</summary>
    Public Function CodePageOf(collation As Byte()) As Integer
        If collation Is Nothing OrElse collation.Length < 5 Then Return 932
        Dim sortId = collation(4)
        If sortId <> 0 Then
            Select Case sortId
                Case 30 To 34 : Return 437
                Case 40 To 49 : Return 850
                Case 80 To 96 : Return 1250
                Case 104 To 108 : Return 1251
                Case 112 To 124 : Return 1253
                Case 128 To 130 : Return 1254
                Case 136 To 138 : Return 1255
                Case 144 To 146 : Return 1256
                Case 152 To 160 : Return 1257
                Case Else : Return 1252
            End Select
        End If
        Dim lcid = collation(0) Or (CInt(collation(1)) << 8) Or ((CInt(collation(2)) And &HF) << 16)
        Select Case lcid And &HFFFF
            Case &H411 : Return 932
            Case &H804, &H1004 : Return 936
            Case &H412 : Return 949
            Case &H404, &HC04, &H1404 : Return 950
            Case &H41E : Return 874
            Case &H42A : Return 1258
            Case Else
                Try
                    Dim cp = Globalization.CultureInfo.GetCultureInfo(lcid And &HFFFF).TextInfo.ANSICodePage
                    If cp > 0 Then Return cp
                Catch
                End Try
                Return 1252
        End Select
    End Function
End Module

''' <summary>クライアントから届いた 1 メッセージ (EOM までのパケットを連結したもの)</summary>
Public Class TdsMessage
    Public Property Type As Byte
    Public Property Status As Byte      ' 最初のパケットの状態 (RESETCONNECTION を見る)
    Public Property Data As Byte()
    Public Property Ignored As Boolean
End Class

''' <summary>ソケットからパケットを読みメッセージへまとめる</summary>
Public Class TdsPacketReader
    Private ReadOnly stream As Stream
    Private ReadOnly header(7) As Byte

    Public Sub New(s As Stream)
        stream = s
    End Sub

    Private Function ReadFully(buf As Byte(), offset As Integer, count As Integer) As Boolean
        While count > 0
            Dim n = stream.Read(buf, offset, count)
            If n <= 0 Then Return False
            offset += n
            count -= n
        End While
        Return True
    End Function

    ''' <summary>次のメッセージ。接続が閉じたら Nothing。</summary>
    Public Function ReadMessage() As TdsMessage
        Dim msg As TdsMessage = Nothing
        Dim body As New MemoryStream()
        Do
            If Not ReadFully(header, 0, 8) Then Return Nothing
            Dim type = header(0)
            Dim status = header(1)
            Dim length = (CInt(header(2)) << 8) Or header(3)
            If length < 8 Then Throw New InvalidDataException("bad TDS packet length " & length)
            Dim payload(length - 9) As Byte
            If length > 8 AndAlso Not ReadFully(payload, 0, length - 8) Then Return Nothing
            If msg Is Nothing Then
                msg = New TdsMessage With {.Type = type, .Status = status}
            End If
            If type = PktAttention Then
                ' アテンションは単独のメッセージ
                Return New TdsMessage With {.Type = type, .Status = status, .Data = payload}
            End If
            body.Write(payload, 0, payload.Length)
            If (status And StIgnore) <> 0 Then msg.Ignored = True
            If (status And StEom) <> 0 Then Exit Do
        Loop
        msg.Data = body.ToArray()
        Return msg
    End Function
End Class

''' <summary>受信データの読み取り (リトルエンディアン)</summary>
Public Class TdsReader
    Private ReadOnly buf As Byte()
    Public Property Pos As Integer

    Public Sub New(data As Byte(), Optional start As Integer = 0)
        buf = data
        Pos = start
    End Sub

    Public ReadOnly Property Length As Integer
        Get
            Return buf.Length
        End Get
    End Property

    Public ReadOnly Property AtEnd As Boolean
        Get
            Return Pos >= buf.Length
        End Get
    End Property

    Private Sub Need(n As Integer)
        If Pos + n > buf.Length Then Throw New InvalidDataException("TDS message ends early")
    End Sub

    Public Function ReadByte() As Byte
        Need(1)
        Dim b = buf(Pos)
        Pos += 1
        Return b
    End Function

    Public Function ReadUInt16() As UShort
        Need(2)
        Dim v = BitConverter.ToUInt16(buf, Pos)
        Pos += 2
        Return v
    End Function

    Public Function ReadInt32() As Integer
        Need(4)
        Dim v = BitConverter.ToInt32(buf, Pos)
        Pos += 4
        Return v
    End Function

    Public Function ReadUInt32() As UInteger
        Need(4)
        Dim v = BitConverter.ToUInt32(buf, Pos)
        Pos += 4
        Return v
    End Function

    Public Function ReadUInt64() As ULong
        Need(8)
        Dim v = BitConverter.ToUInt64(buf, Pos)
        Pos += 8
        Return v
    End Function

    Public Function ReadBytes(n As Integer) As Byte()
        Need(n)
        Dim r(n - 1) As Byte
        Array.Copy(buf, Pos, r, 0, n)
        Pos += n
        Return r
    End Function

    ''' <summary>UCS-2 文字列 (文字数指定)</summary>
    Public Function ReadUnicode(chars As Integer) As String
        Need(chars * 2)
        Dim s = Encoding.Unicode.GetString(buf, Pos, chars * 2)
        Pos += chars * 2
        Return s
    End Function

    Public Function ReadBVarChar() As String
        Return ReadUnicode(ReadByte())
    End Function

    Public Function ReadUsVarChar() As String
        Return ReadUnicode(ReadUInt16())
    End Function

    ''' <summary>ALL_HEADERS を読み飛ばす</summary>
    Public Sub SkipAllHeaders()
        If buf.Length - Pos < 4 Then Return
        Dim total = BitConverter.ToInt32(buf, Pos)
        If total < 4 OrElse Pos + total > buf.Length Then Return
        Pos += total
    End Sub
End Class

''' <summary>応答トークンを組み立て、パケットに分けて送る</summary>
Public Class TdsWriter
    Private ms As New MemoryStream()
    Private ReadOnly w As BinaryWriter

    Public Sub New()
        w = New BinaryWriter(ms, Encoding.Unicode, True)
    End Sub

    Public ReadOnly Property Length As Long
        Get
            w.Flush()
            Return ms.Length
        End Get
    End Property

    Public Sub Clear()
        w.Flush()
        ms.SetLength(0)
    End Sub

    ''' <summary>指定の長さまで書いた内容を捨てる (失敗した文の途中の結果)</summary>
    Public Sub Truncate(length As Long)
        w.Flush()
        If ms.Length > length Then ms.SetLength(length)
        ms.Position = ms.Length
    End Sub

    Public Sub WriteByte(b As Byte)
        w.Write(b)
    End Sub

    Public Sub WriteUInt16(v As UShort)
        w.Write(v)
    End Sub

    Public Sub WriteInt16(v As Short)
        w.Write(v)
    End Sub

    Public Sub WriteInt32(v As Integer)
        w.Write(v)
    End Sub

    Public Sub WriteUInt32(v As UInteger)
        w.Write(v)
    End Sub

    Public Sub WriteInt64(v As Long)
        w.Write(v)
    End Sub

    Public Sub WriteUInt64(v As ULong)
        w.Write(v)
    End Sub

    Public Sub WriteDouble(v As Double)
        w.Write(v)
    End Sub

    Public Sub WriteBytes(b As Byte())
        w.Write(b)
    End Sub

    Public Sub WriteBytes(b As Byte(), offset As Integer, count As Integer)
        w.Write(b, offset, count)
    End Sub

    Public Sub WriteUnicode(s As String)
        w.Write(Encoding.Unicode.GetBytes(s))
    End Sub

    ''' <summary>B_VARCHAR (1 バイトの文字数 + UCS-2)</summary>
    Public Sub WriteBVarChar(s As String)
        If s Is Nothing Then s = ""
        If s.Length > 255 Then s = s.Substring(0, 255)
        w.Write(CByte(s.Length))
        WriteUnicode(s)
    End Sub

    ''' <summary>US_VARCHAR (2 バイトの文字数 + UCS-2)</summary>
    Public Sub WriteUsVarChar(s As String)
        If s Is Nothing Then s = ""
        If s.Length > 65535 Then s = s.Substring(0, 65535)
        w.Write(CUShort(s.Length))
        WriteUnicode(s)
    End Sub

    Public Function ToArray() As Byte()
        w.Flush()
        Return ms.ToArray()
    End Function

    ''' <summary>長さ付きトークン (ENVCHANGE, INFO, ERROR, LOGINACK): 本体を別バッファで作る</summary>
    Public Sub WriteToken(token As Byte, body As Action(Of TdsWriter))
        Dim sub1 As New TdsWriter()
        body(sub1)
        Dim bytes = sub1.ToArray()
        WriteByte(token)
        WriteUInt16(CUShort(bytes.Length))
        WriteBytes(bytes)
    End Sub

    Public Sub EnvChangeString(type As Byte, newValue As String, oldValue As String)
        WriteToken(TokEnvChange, Sub(t)
                                     t.WriteByte(type)
                                     t.WriteBVarChar(newValue)
                                     t.WriteBVarChar(oldValue)
                                 End Sub)
    End Sub

    Public Sub EnvChangeBinary(type As Byte, newValue As Byte(), oldValue As Byte())
        WriteToken(TokEnvChange, Sub(t)
                                     t.WriteByte(type)
                                     If newValue Is Nothing Then
                                         t.WriteByte(0)
                                     Else
                                         t.WriteByte(CByte(newValue.Length))
                                         t.WriteBytes(newValue)
                                     End If
                                     If oldValue Is Nothing Then
                                         t.WriteByte(0)
                                     Else
                                         t.WriteByte(CByte(oldValue.Length))
                                         t.WriteBytes(oldValue)
                                     End If
                                 End Sub)
    End Sub

    Public Sub Message(isError As Boolean, number As Integer, state As Byte, severity As Byte, text As String)
        WriteToken(If(isError, TokError, TokInfo), Sub(t)
                                                       t.WriteInt32(number)
                                                       t.WriteByte(state)
                                                       t.WriteByte(severity)
                                                       t.WriteUsVarChar(text)
                                                       t.WriteBVarChar(ServerName)
                                                       t.WriteBVarChar("")
                                                       ' Every INFO and ERROR carries an empty procedure
                                                       ' name and line number 1, whichever statement raised
                                                       ' it, unlike SQL Server, which gives the real line.
                                                       t.WriteInt32(1)
                                                   End Sub)
    End Sub

    Public Sub Done(token As Byte, status As UShort, curCmd As UShort, count As Long)
        WriteByte(token)
        WriteUInt16(status)
        WriteUInt16(curCmd)
        WriteInt64(count)
    End Sub

    ''' <summary>パケット (種別 4) に分けて送る。最後のパケットに EOM。</summary>
    Public Sub SendTo(stream As Stream, packetSize As Integer, Optional packetType As Byte = PktReply)
        Dim data = ToArray()
        If data.Length = 0 Then Return ' 空のメッセージはクライアントを混乱させる
        Dim maxPayload = packetSize - 8
        Dim offset = 0
        Dim packetId As Byte = 1
        Using out As New MemoryStream()
            Do
                Dim n = Math.Min(maxPayload, data.Length - offset)
                Dim last = (offset + n >= data.Length)
                Dim total = n + 8
                out.WriteByte(packetType)
                out.WriteByte(If(last, StEom, CByte(0)))
                out.WriteByte(CByte(total >> 8))
                out.WriteByte(CByte(total And &HFF))
                ' The SPID bytes of each reply header are always zero here, whereas SQL Server
                ' fills them with the session's id.
                out.WriteByte(0)
                out.WriteByte(0)
                out.WriteByte(packetId)
                out.WriteByte(0)
                out.Write(data, offset, n)
                packetId = CByte((packetId + 1) And &HFF)
                offset += n
                If last Then Exit Do
            Loop
            Dim all = out.ToArray()
            stream.Write(all, 0, all.Length)
            stream.Flush()
        End Using
        Clear()
    End Sub
End Class
