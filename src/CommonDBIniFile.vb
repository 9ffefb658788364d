' Loads the database connection settings when the object is constructed. It reads an AES-encrypted
' file named EncFileName plus ".enc" from the executable's folder and decrypts it with a key and
' IV, both derived from EncryptKey through ResizeBytesArray. The UTF-8 plaintext then goes to
' DBConnString.SetItem, which splits it into four comma-separated fields. A missing file, or any
' decryption or parse failure, shows an error and leaves IsGetDbCon False, so callers must check
' IsGetDbCon before using ConnectString.
Imports System.IO
Imports System.Security.Cryptography

Public Class CommonDBIniFile
    Public Structure DBConnString
        Public DBDataSourceName As String
        Public DBServiceName As String
        Public DBUserName As String
        Public DBPassword As String

        ''' <summary>
        ''' Splits the text on its first three commas. IndexOf is zero-based while Mid is one-based,
        ''' so Mid(s, 1, p) takes the text before the comma and Mid(s, p + 2) the text after it; for
        ''' "A,B,C,D" the comma is at 0-based position 1, giving "A" and the remainder "B,C,D". The
        ''' password keeps everything left, commas included. If a comma is missing, IndexOf returns
        ''' -1 and Mid with a negative length throws, which the constructor's Catch handles.
        ''' </summary>
        Public Sub SetItem(parConnString As String)
            Dim intPointer As Integer

            ' データソース名称
            intPointer = parConnString.IndexOf(",")
            DBDataSourceName = Mid(parConnString, 1, intPointer)

            ' サービスネーム
            parConnString = Mid(parConnString, intPointer + 2)
            intPointer = parConnString.IndexOf(",")
            DBServiceName = Mid(parConnString, 1, intPointer)

            ' ユーザー名
            parConnString = Mid(parConnString, intPointer + 2)
            intPointer = parConnString.IndexOf(",")
            DBUserName = Mid(parConnString, 1, intPointer)

            ' パスワード
            DBPassword = Mid(parConnString, intPointer + 2)
        End Sub
    End Structure

    Public EncFileName As String = "REMS"
    Public EncryptKey As String = "YOUR_ENCRYPTION_KEY"

    Private DBConStr As DBConnString
    Private IsGetEncFile As Boolean

    ''' <summary>
    ''' Returns the structure by value, so callers get a copy whose fields only mean something when
    ''' IsGetDbCon is True.
    ''' </summary>
    Public ReadOnly Property ConnectString As DBConnString
        Get
            Return DBConStr
        End Get
    End Property

    Public ReadOnly Property IsGetDbCon As Boolean
        Get
            Return IsGetEncFile
        End Get
    End Property

    Sub New()

        Dim log As log4net.ILog = log4net.LogManager.GetLogger(System.Reflection.MethodBase.GetCurrentMethod().Name)
        Dim br As BinaryReader
        Dim intLen As Integer
        Dim i As Integer

        ' サポートinfoファイルパス設定
        '  実行モジュールのカレントディレクトリにINIファイルを配置
        ChDir(Application.StartupPath)

        IsGetEncFile = False
        Try
            '*****************************************************************************
            ' 接続文字列取得
            '*****************************************************************************
            ' 接続文字列が記載されている暗号化ファイルの存在チェック
            If Not File.Exists(EncFileName + ".enc") Then
                MessageBox.Show("設定ファイルの取得に失敗しました。", "REMS", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            '*****************************************************************************
            ' 復号化
            '*****************************************************************************
            ' オブジェクトを作成
            Dim aesProv As Aes = Aes.Create()

            ' 任意の文字列を鍵情報にセット
            Dim strKey As Byte() = System.Text.Encoding.UTF8.GetBytes(EncryptKey)

            ' 鍵情報と初期化ベクトルの長さをキー長さに調整する
            aesProv.Key = ResizeBytesArray(strKey, aesProv.Key.Length)
            ' Key and IV come from the same key bytes; with the Aes.Create defaults the key is 32
            ' bytes and the IV is 16.
            aesProv.IV = ResizeBytesArray(strKey, aesProv.IV.Length)

            ' 暗号化したファイルの読み込み
            Dim fsEnc As New FileStream(EncFileName + ".enc", FileMode.Open, FileAccess.Read)
            br = New BinaryReader(fsEnc)

            ' The buffer spans the whole file. CShort makes a file longer than 32768 bytes throw
            ' OverflowException into the Catch, and an empty file gives an empty buffer so the
            ' loop never runs.
            Dim bytBuffer() As Byte = New Byte(CShort(br.BaseStream.Length - 1)) {}

            intLen = CShort(br.BaseStream.Length - 1)
            For i = 0 To intLen
                bytBuffer(i) = br.ReadByte()
            Next
            br.Close()

            ' 復号処理
            Dim tmpDec As ICryptoTransform = aesProv.CreateDecryptor()
            Dim tmpMem As New MemoryStream()
            Dim uniCrypt As New CryptoStream(tmpMem, aesProv.CreateDecryptor(), CryptoStreamMode.Write)

            ' 復号化したデータをストリームに書き込み
            uniCrypt.Write(bytBuffer, 0, bytBuffer.Length)
            ' Closing the CryptoStream flushes the final block and strips its padding; reading
            ' tmpMem before this would miss the last block.
            uniCrypt.Close()

            ' 復号化したデータをメモリから出力
            Dim tmpResStr() As Byte = tmpMem.ToArray()
            tmpMem.Close()

            DBConStr.SetItem(System.Text.Encoding.UTF8.GetString(tmpResStr))
            ' 暗号化したファイルを閉じる
            fsEnc.Close()
            ' Set only after SetItem has parsed all four fields.
            IsGetEncFile = True

        Catch ex As Exception
            MessageBox.Show("接続文字列の復号化に失敗しました。", "MMS", MessageBoxButtons.OK, MessageBoxIcon.Error)
            log.Error(ex.StackTrace)
        End Try
    End Sub

    '任意サイズに鍵配列長さを調整する(キー文字列をキー長に合わせる)
    Public Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
        Dim newArray As Byte() = New [Byte](newSize - 1) {}
        ' A key shorter than newSize is copied to the front of the zero-filled array, so the
        ' remaining bytes stay zero.
        If bytes.Length < newSize Then
            For i As Integer = 0 To bytes.Length - 1
                newArray(i) = bytes(i)
            Next
        Else
            Dim j As Integer = 0
            For i As Integer = newSize To bytes.Length - 1
                newArray(j) = CByte(newArray(j) Xor bytes(i))
                j += 1
                If j >= newArray.Length Then
                    j = 0
                End If
            Next
        End If
        Return newArray
    End Function

End Class
