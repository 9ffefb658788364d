' Stand-in for Microsoft Excel's typed interop (Microsoft.Office.Interop.Excel), handing on to ClosedXML.
' Excel.Application と Workbooks の代わり。読み(GetPhonetic)は Debian の kakasi に任せる。
Option Strict On
Option Explicit On

Imports System.Diagnostics
Imports System.Text
Imports System.Text.RegularExpressions

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Excel アプリケーションの代わり。プロセスは起動せず、ブックは ClosedXML で扱う。
    ''' </summary>
    Public Class Application

        Private ReadOnly _workbooks As Workbooks

        ''' <summary>Range.Copy で覚えた範囲(Excel のクリップボード)。次の Insert が貼り付ける。</summary>
        Friend CopiedRange As Range

        Public Sub New()
            _workbooks = New Workbooks(Me)
        End Sub

        ''' <summary>
        ''' DisplayAlerts is only stored, and nothing here reads it, whereas in Excel setting it to
        ''' False suppresses prompts and alert messages.
        ''' </summary>
        Public Property DisplayAlerts As Boolean = True

        Public Property Visible As Boolean = False

        Public ReadOnly Property Workbooks As Workbooks
            Get
                Return _workbooks
            End Get
        End Property

        ''' <summary>
        ''' 文字列の読みを全角カタカナで返す。漢字とひらがなの続きだけを kakasi -JK -HK に渡し、
        ''' ほかの文字(カタカナ、半角カナ、英数字、記号)はそのまま返す。kakasi が読めない漢字(JIS 外の字など)の
        ''' 続きは元の文字のまま。
        ''' </summary>
        Public Function GetPhonetic(Optional Text As Object = Nothing) As String
            ' With no argument this returns an empty string, whereas Excel returns the next
            ' candidate reading of the previously given text.
            Dim source As String = If(Text Is Nothing, String.Empty, Text.ToString())
            Dim runs As MatchCollection = RxReadable.Matches(source)
            If runs.Count = 0 Then
                Return source
            End If

            Dim words As New List(Of String)
            For Each m As Match In runs
                words.Add(m.Value)
            Next
            Dim readings As String() = Kakasi(String.Join(vbLf, words) & vbLf).Split(ChrW(10))

            Dim sb As New StringBuilder()
            Dim pos As Integer = 0
            For i As Integer = 0 To runs.Count - 1
                sb.Append(source, pos, runs(i).Index - pos)
                Dim reading As String = If(i < readings.Length, readings(i).TrimEnd(ChrW(13)), String.Empty)
                sb.Append(If(RxKatakana.IsMatch(reading), reading, runs(i).Value))
                pos = runs(i).Index + runs(i).Length
            Next
            sb.Append(source, pos, source.Length - pos)
            Return sb.ToString()
        End Function

        ''' <summary>ひらがな、々〆、CJK 統合漢字(互換漢字を含む)の続き。</summary>
        Private Shared ReadOnly RxReadable As New Regex("[\u3041-\u309F\u3005\u3006\u4E00-\u9FFF\uF900-\uFAFF]+")
        Private Shared ReadOnly RxKatakana As New Regex("^[\u30A1-\u30FC]+$")

        ''' <summary>kakasi -JK -HK -i utf8 -o utf8 に text を渡し、出力を返す。</summary>
        Private Shared Function Kakasi(text As String) As String
            Dim utf8 As New UTF8Encoding(False)
            Dim psi As New ProcessStartInfo("kakasi", "-JK -HK -i utf8 -o utf8")
            psi.UseShellExecute = False
            psi.CreateNoWindow = True
            psi.RedirectStandardInput = True
            psi.RedirectStandardOutput = True
            psi.StandardOutputEncoding = utf8

            Using p As Process = Process.Start(psi)
                Dim bytes As Byte() = utf8.GetBytes(text)
                p.StandardInput.BaseStream.Write(bytes, 0, bytes.Length)
                p.StandardInput.Close()
                Dim output As String = p.StandardOutput.ReadToEnd()
                p.WaitForExit()
                Return output
            End Using
        End Function

        ''' <summary>開いているブックを保存せずに閉じる。</summary>
        Public Sub Quit()
            ' Books are closed without saving and without any prompt, whatever DisplayAlerts
            ' holds; Excel asks about unsaved changes while alerts are on.
            _workbooks.CloseAll()
            CopiedRange = Nothing
        End Sub

        ''' <summary>"\" 区切りのパスをこの OS の区切りにする(Windows ではそのまま)。</summary>
        Friend Shared Function LocalPath(path As String) As String
            If IO.Path.DirectorySeparatorChar = "\"c Then
                Return path
            End If
            Return path.Replace("\"c, IO.Path.DirectorySeparatorChar)
        End Function

    End Class

    ''' <summary>
    ''' Application.Workbooks の代わり。Add(テンプレート) と Open(ファイル) だけ。
    ''' </summary>
    Public Class Workbooks

        Private ReadOnly _app As Application
        Private ReadOnly _books As New List(Of Workbook)

        Friend Sub New(app As Application)
            _app = app
        End Sub

        ''' <summary>テンプレート(.xltx)から名前のない新しいブックを作る。テンプレート自体は書き換えない。</summary>
        Public Function Add(Optional Template As Object = Nothing) As Workbook
            Dim book As ClosedXML.Excel.XLWorkbook
            If Template Is Nothing Then
                book = New ClosedXML.Excel.XLWorkbook()
                book.AddWorksheet("Sheet1")
            Else
                book = New ClosedXML.Excel.XLWorkbook(Application.LocalPath(Template.ToString()))
            End If
            Dim wb As New Workbook(_app, Me, book, Nothing)
            _books.Add(wb)
            Return wb
        End Function

        ''' <summary>保存済みのブックを開く。Save はこのファイルに上書きする。</summary>
        Public Function Open(Filename As String) As Workbook
            Dim path As String = Application.LocalPath(Filename)
            Dim wb As New Workbook(_app, Me, New ClosedXML.Excel.XLWorkbook(path), path)
            _books.Add(wb)
            Return wb
        End Function

        Friend Sub Remove(wb As Workbook)
            _books.Remove(wb)
        End Sub

        Friend Sub CloseAll()
            For Each wb As Workbook In _books.ToArray()
                wb.Close(False)
            Next
        End Sub

    End Class

End Namespace
