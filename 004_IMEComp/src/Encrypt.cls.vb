Imports System.Text
Imports System.IO
Imports System.Security.Cryptography
Imports System.Runtime.Serialization.Formatters.Binary

Public Class Encrypt
    ''' <summary>
    ''' UTF-8 encodes str, encrypts it with EncryptBuffer and returns Base64 text; DecryptString
    ''' reverses each step with the same key.
    ''' </summary>
    Public Shared Function EncryptString(ByVal str As String, ByVal key As String) As String
        Dim data As Byte()
        Dim encrypted As Byte()
        data = System.Text.Encoding.UTF8.GetBytes(str)
        encrypted = EncryptBuffer(data, key)
        Return System.Convert.ToBase64String(encrypted)
    End Function
    ''' <summary>
    ''' DES encryption in which the UTF-8 bytes of one key string are fitted by ResizeBytesArray to
    ''' both the provider's key size and its IV size. As a result, equal data and key produce equal
    ''' output bytes.
    ''' </summary>
    Public Shared Function EncryptBuffer(ByVal data As Byte(), ByVal key As String) As Byte()
        Dim key_b As Byte()
        Dim descsp As DESCryptoServiceProvider
        Dim encrypted As Byte()

        'DESオブジェクトの作成
        descsp = New DESCryptoServiceProvider
        key_b = System.Text.Encoding.UTF8.GetBytes(key)
        '共有鍵を設定
        descsp.Key = ResizeBytesArray(key_b, descsp.Key.Length)
        'IVを設定
        descsp.IV = ResizeBytesArray(key_b, descsp.IV.Length)

        Dim ms As New System.IO.MemoryStream
        Dim encryptor As ICryptoTransform = descsp.CreateEncryptor()
        Dim cs As New CryptoStream(ms, _
                                    encryptor, _
                                    System.Security.Cryptography.CryptoStreamMode.Write)
        '書き込む
        cs.Write(data, 0, data.Length)

        '最後の処理
        cs.FlushFinalBlock()

        ' ms is read only after FlushFinalBlock has written the padded last block; reading it
        ' earlier would lose that block.
        encrypted = ms.ToArray()

        '閉じる
        cs.Close()
        ms.Close()

        Return encrypted
    End Function

    ''' <summary>
    ''' Expects Base64 text such as EncryptString produces; FromBase64String throws on anything
    ''' else.
    ''' </summary>
    Public Shared Function DecryptString(ByVal str As String, ByVal key As String) As String
        Dim data As Byte()
        Dim decrypted As Byte()
        data = System.Convert.FromBase64String(str)

        decrypted = DecryptBuffer(data, key)

        Return System.Text.Encoding.UTF8.GetString(decrypted)
    End Function
    ''' <summary>
    ''' Null or empty data returns an empty array without creating DES. Otherwise the key and IV are
    ''' derived exactly as in EncryptBuffer, and decryption depends on that match.
    ''' </summary>
    Public Shared Function DecryptBuffer(ByVal data As Byte(), ByVal key As String) As Byte()
        Dim decrypted As Byte() = New Byte(-1) {}
        If Not (data Is Nothing) AndAlso data.Length > 0 Then
            Dim desSce As DESCryptoServiceProvider

            '共有キーと初期化ベクタを作成
            Dim key_buf As Byte()
            'DESオブジェクトの作成
            desSce = New DESCryptoServiceProvider()
            key_buf = System.Text.Encoding.UTF8.GetBytes(key)
            '共有鍵を設定
            desSce.Key = ResizeBytesArray(key_buf, desSce.Key.Length)
            'IVを設定
            desSce.IV = ResizeBytesArray(key_buf, desSce.IV.Length)

            Dim ms As MemoryStream = New MemoryStream(data)
            Dim decryptor As ICryptoTransform = desSce.CreateDecryptor()
            'デコードストリームの作成
            Dim cs As CryptoStream = New CryptoStream(ms, _
                                        decryptor, _
                                        CryptoStreamMode.Read)
            Dim buffer As Byte() = New Byte(1024 - 1) {}
            Dim readLen As Integer = 0
            Dim list As List(Of Byte) = New List(Of Byte)()
            'デコードストリームからデータを読み取る
            Do
                ' Each pass appends the whole 1024-byte buffer, and the loop stops on the first
                ' read shorter than the buffer.
                readLen = cs.Read(buffer, 0, buffer.Length)
                list.AddRange(buffer)
            Loop While (readLen = buffer.Length)

            ' Drops the unused tail of the last appended buffer. If the reads return 1024 and then
            ' 476 bytes, the list holds 2048 bytes, and 2048 - 1024 + 476 keeps 1500.
            decrypted = list.GetRange(0, list.Count - buffer.Length + readLen).ToArray()
            '閉じる
            If Not (cs Is Nothing) Then
                cs.Close()
            End If

            '閉じる
            If Not (ms Is Nothing) Then
                ms.Close()
            End If

        End If

        Return decrypted
    End Function

    ''' <summary>
    ''' Fits bytes to newSize. A shorter array is copied and zero-padded. A longer one is folded by
    ''' XOR-ing byte i into position i mod newSize, so with 10 input bytes and size 8, bytes 8 and 9
    ''' are XOR-ed into positions 0 and 1.
    ''' </summary>
    Private Shared Function ResizeBytesArray(ByVal bytes As Byte(), ByVal newSize As Integer) As Byte()
        Dim newBytes(newSize - 1) As Byte
        If bytes.Length <= newSize Then
            For i As Integer = 0 To bytes.Length - 1 Step 1
                newBytes(i) = bytes(i)
            Next
        Else
            Dim j As Integer = 0
            For i As Integer = 0 To bytes.Length - 1 Step 1
                newBytes(j) = CType((newBytes(j) Xor bytes(i)), Byte)
                j += 1
                If (j >= newBytes.Length) Then
                    j = 0
                End If
            Next
        End If
        Return newBytes
    End Function
End Class
